/* Stand-in for the C runtime's _getch, the one member of msvcrt that the program calls.
   At a terminal it reads one key without echo and without Enter; otherwise the next byte of
   standard input. At the end of input no key can come, so the program ends. */
#include <stdlib.h>
#include <termios.h>
#include <unistd.h>

int _getch(void)
{
    struct termios saved, raw;
    unsigned char key;
    int terminal = tcgetattr(STDIN_FILENO, &saved) == 0;
    ssize_t got;

    if (terminal) {
        raw = saved;
        raw.c_lflag &= ~(ICANON | ECHO);
        raw.c_cc[VMIN] = 1;
        raw.c_cc[VTIME] = 0;
        tcsetattr(STDIN_FILENO, TCSANOW, &raw);
    }
    got = read(STDIN_FILENO, &key, 1);
    if (terminal)
        tcsetattr(STDIN_FILENO, TCSANOW, &saved);
    if (got != 1)
        exit(1);
    return key;
}
