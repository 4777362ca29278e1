' Holds the program's shared state and its low-level helpers. The globals carry the format
' description, the opened file, parsed collections and a flag shared across forms. The helpers
' convert between integers and four-byte arrays with the most significant byte first, look up
' section IDs in the format description, open targets in the desktop shell, and find install
' folders in the registry, caching them in settings.
Imports System.Windows.Forms
Imports System.Deployment.Application
Imports Microsoft.VisualBasic
Imports System.Text

Module modMain
    Public g_objFormat As New clsPSSGFormat
    Public g_objPSSG As clsPSSGFile
    Public g_colHeadings As Collection
    Public g_colData As Collection
    Public g_colHeader As Collection
    Public g_blnDirtGame As Boolean

    ''' <summary>
    ''' On a little-endian machine this gives the most significant byte first, e.g. 1 becomes 00 00
    ''' 00 01.
    ''' </summary>
    Public Function ConvertValueToByteArrayReversed(ByVal p_intNumber As Integer) As Byte()
        Dim bytValue() As Byte

        bytValue = System.BitConverter.GetBytes(p_intNumber)
        Array.Reverse(bytValue, 0, 4)

        Return bytValue
    End Function

    ''' <summary>
    ''' Reads the first four bytes in machine order and swaps them back, so 00 00 00 01 gives 1 on a
    ''' little-endian machine.
    ''' </summary>
    Public Function ConvertByteArrayReversedToValue(ByVal p_bytArray() As Byte) As Integer
        Dim intNumber As Integer
        Dim bytValue() As Byte

        intNumber = BitConverter.ToInt32(p_bytArray, 0)

        bytValue = ConvertValueToByteArrayReversed(intNumber)
        Return BitConverter.ToInt32(bytValue, 0)

    End Function

    Public Function GetValueFromByteArray(ByVal p_bytArray() As Byte) As Integer
        Dim intTotal As Integer
        ' Builds the value with the first byte as most significant, e.g. 00 00 01 02 gives 258.
        intTotal += p_bytArray(0) * 256 * 256 * 256
        intTotal += p_bytArray(1) * 256 * 256
        intTotal += p_bytArray(2) * 256
        intTotal += p_bytArray(3)
        Return intTotal
    End Function

    ''' <summary>
    ''' An empty subsection returns the section's own ID; otherwise the ID comes from its
    ''' subheadings. An unknown key makes Collection.Item throw.
    ''' </summary>
    Public Function FindID(ByVal p_strSection As String, ByVal p_strSubSection As String) As Integer
        Dim objClass As clsPSSGFile.clsDataStructure

        objClass = g_objFormat.Sections.Item(p_strSection)

        If p_strSubSection = "" Then
            Return objClass.ID
        Else
            objClass = objClass.GetSubHeadingsCollection().Item(p_strSubSection)
            Return objClass.ID
        End If
    End Function

    ''' <summary>
    ''' Reverses the caller's array in place, then right-aligns it into four bytes, e.g. {1,2}
    ''' becomes 00 00 02 01. Any length other than 1 to 4 gives all zeros.
    ''' </summary>
    Public Function FormatValueToByteArrayRight(ByVal p_bytArray() As Byte)
        Dim bytData(3) As Byte
        Array.Reverse(p_bytArray)
        If p_bytArray.Length = 1 Then
            bytData(3) = p_bytArray(0)
        ElseIf p_bytArray.Length = 2 Then
            bytData(2) = p_bytArray(0)
            bytData(3) = p_bytArray(1)
        ElseIf p_bytArray.Length = 3 Then
            bytData(1) = p_bytArray(0)
            bytData(2) = p_bytArray(1)
            bytData(3) = p_bytArray(2)
        ElseIf p_bytArray.Length = 4 Then
            bytData(0) = p_bytArray(0)
            bytData(1) = p_bytArray(1)
            bytData(2) = p_bytArray(2)
            bytData(3) = p_bytArray(3)
        End If
        Return bytData
    End Function

    ''' <summary>
    ''' Opens a folder or an address as the desktop does. Mono's Process.Start on Linux never hands
    ''' them on to the desktop's opener, so there xdg-open is started by name.
    ''' </summary>
    Public Sub OpenInShell(ByVal p_strTarget As String)
        ' If no handler takes the target, Process.Start throws Win32Exception, and xdg-open gets a
        ' quoted path with forward slashes.
        Try
            Process.Start(p_strTarget)
        Catch ex As System.ComponentModel.Win32Exception
            Process.Start("xdg-open", """" & p_strTarget.Replace("\", "/") & """")
        End Try
    End Sub

    ''' <summary>
    ''' Any failure while reading the registry returns the default.
    ''' </summary>
    Private Function GetRegistryKeyValue(ByVal p_strSection As String, ByVal p_strKey As String, ByVal p_strDefault As String) As String
        Try
            Return My.Computer.Registry.GetValue( _
            p_strSection, p_strKey, p_strDefault)

        Catch ex As Exception
            Return p_strDefault
        End Try

    End Function

    Public Function SetupGamePaths() As Boolean
        Dim blnFound As Boolean

        ' The lookup runs only while the setting is empty, and a second uninstall entry is tried
        ' if the first is empty. Saving lets later runs skip the lookup.
        If My.Settings.GridGamePath = "" Then

            My.Settings.GridGamePath = GetRegistryKeyValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\{5A0B7BA5-4682-4273-81C2-69B17E649103}", "InstallLocation", "")
            If My.Settings.GridGamePath = "" Then
                My.Settings.GridGamePath = GetRegistryKeyValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\{3C850287-4CD5-4FAD-BE39-A4AF7851A7C6}", "InstallLocation", "")
            End If

            My.Settings.Save()
        End If
        If My.Settings.DirtGamePath = "" Then
            My.Settings.DirtGamePath = GetRegistryKeyValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\{57B89E30-0BBA-4F20-9F2C-8E8CDE1CEDB6}", "InstallLocation", "")
            My.Settings.Save()
        End If
        ' True when at least one path is known.
        blnFound = My.Settings.GridGamePath <> "" Or My.Settings.DirtGamePath <> ""
        Return blnFound
    End Function
End Module
