/* Stand-in for the board's driver TUSBSIN.DLL; this machine has no board.
   Board N (0-15) is plugged in while the file $TUSBSIN_DIR/N exists (N as the program's
   list shows it, 0-F; the folder is the current one when TUSBSIN_DIR is unset), and that
   file holds the levels of its inputs In1 and In2, e.g. "1 0". Returns are 0 on success. */
#include <stdio.h>
#include <stdlib.h>

static int opened[16];

static FILE *board(short id)
{
    char path[4096];
    const char *dir = getenv("TUSBSIN_DIR");
    snprintf(path, sizeof path, "%s/%X", dir ? dir : ".", id);
    return fopen(path, "r");
}

short Tusbs02in_Device_Open(short id)
{
    FILE *f;
    if (id < 0 || id > 15 || opened[id] || !(f = board(id)))
        return 1;
    fclose(f);
    opened[id] = 1;
    return 0;
}

void Tusbs02in_Device_Close(short id)
{
    if (id >= 0 && id <= 15)
        opened[id] = 0;
}

short Tusbs02in_Read(short id, unsigned char *in1, unsigned char *in2)
{
    FILE *f;
    int a, b, n;
    if (id < 0 || id > 15 || !opened[id] || !(f = board(id)))
        return 1;
    n = fscanf(f, "%d %d", &a, &b);
    fclose(f);
    if (n != 2)
        return 1;
    *in1 = (unsigned char)a;
    *in2 = (unsigned char)b;
    return 0;
}
