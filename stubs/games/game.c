/* Stand-in for the game GRID or DiRT (GAME names it): says it started, then runs until it is
 * closed. run.sh builds it into each game folder as GRID and DiRT, and grid.exe / dirt.exe link
 * to it, so Mono names the started process the way Play Game looks for it. */
#include <stdio.h>
#include <unistd.h>

int main(void)
{
    char folder[4096];
    printf("%s stand-in started in %s\n", GAME, getcwd(folder, sizeof folder));
    fflush(stdout);
    pause();
    return 0;
}
