Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once per process the way its Sub Main does, on a UI thread of its own, and
''' runs the tests' steps on that thread. SetupFormat may run only once in a process, so the tests
''' share this one main form.
''' </summary>
Friend Module TheProgram
    Public ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Public ReadOnly GridInstallKey As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\{5A0B7BA5-4682-4273-81C2-69B17E649103}"
    Public ReadOnly GridFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "games", "grid"))
    Public ReadOnly FirstFile As String = CopyOf("grid.pssg")
    Private m_frmMain As frmMain
    Private ReadOnly m_objShown As New ManualResetEvent(False)
    Private m_objThread As Thread

    ''' <summary>The main form, after a first start: no game folders set, the last file set.</summary>
    Public ReadOnly Property Main() As frmMain
        Get
            If m_frmMain Is Nothing Then
                m_objThread = New Thread(AddressOf RunProgram)
                m_objThread.SetApartmentState(ApartmentState.STA)
                m_objThread.IsBackground = True
                m_objThread.Start()
                m_objShown.WaitOne()
            End If
            Return m_frmMain
        End Get
    End Property

    Public Sub WaitForExit()
        m_objThread.Join()
    End Sub

    ''' <summary>My.Settings saves on the Shutdown of the My.Application of the thread that first reads it.</summary>
    Private Sub RunProgram()
        Microsoft.Win32.Registry.SetValue(GridInstallKey, "InstallLocation", GridFolder)
        With GJ_PSSG_Utility.My.MySettings.Default
            .GridGamePath = ""
            .DirtGamePath = ""
            .AutoImport = False
            .ImportPlayGame = False
            .LastPSSGFile = FirstFile
        End With
        ' The main form is the default instance that OnCreateMainForm takes; Shown comes after Load.
        m_frmMain = GJ_PSSG_Utility.My.MyProject.Forms.frmMain
        AddHandler m_frmMain.Shown, Sub() m_objShown.Set()
        GJ_PSSG_Utility.My.Application.Run(New String() {})
    End Sub

    ''' <summary>
    ''' Runs p_objStep on the UI thread. Each form that opens meanwhile is handed to p_objAnswer, or
    ''' closed; the texts of message boxes are returned in the order they came.
    ''' </summary>
    Public Function Run(ByVal p_objStep As Action(Of frmMain), Optional ByVal p_objAnswer As Action(Of Form) = Nothing) As List(Of String)
        Dim colMessages As New List(Of String)
        Dim colSeen As New HashSet(Of Form)
        Dim frmMain As frmMain = Main
        frmMain.Invoke(New Action(
            Sub()
                Dim tmrAnswer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler tmrAnswer.Tick,
                    Sub()
                        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If frmOpen Is frmMain OrElse Not frmOpen.Visible OrElse Not colSeen.Add(frmOpen) Then Continue For
                            Dim objText As FieldInfo = frmOpen.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            If objText IsNot Nothing Then
                                colMessages.Add(CStr(objText.GetValue(frmOpen)))
                                frmOpen.Close()
                            ElseIf p_objAnswer IsNot Nothing Then
                                p_objAnswer(frmOpen)
                            Else
                                frmOpen.Close()
                            End If
                        Next
                    End Sub
                tmrAnswer.Start()
                Try
                    p_objStep(frmMain)
                Finally
                    tmrAnswer.Dispose()
                End Try
            End Sub))
        Return colMessages
    End Function

    ''' <summary>Opens a file as Browse... does once a file is chosen.</summary>
    Public Function Open(ByVal p_strFile As String) As List(Of String)
        Return Run(Sub(f)
                       f.txtPath.Text = p_strFile
                       GetType(frmMain).GetMethod("ReadPSSGFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {p_strFile})
                   End Sub)
    End Function

    Public Function NewFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "pssgtest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>A copy of a test file in a folder of its own.</summary>
    Public Function CopyOf(ByVal p_strName As String) As String
        Dim strFile As String = Path.Combine(NewFolder(), p_strName)
        File.Copy(Path.Combine(DataFolder, p_strName), strFile)
        Return strFile
    End Function

    ''' <summary>The folder Extract writes to, beside the PSSG file.</summary>
    Public Function FilesFolder(ByVal p_strFile As String) As String
        Return Path.Combine(Path.GetDirectoryName(p_strFile), Path.GetFileNameWithoutExtension(p_strFile) & "_pssgfiles")
    End Function
End Module
