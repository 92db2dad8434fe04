/* Stand-in for kdl.dll, the Windows DLL over a DirectX drawing library, which these machines
 * cannot have. It draws and plays nothing: each call prints its name and arguments on standard
 * error. Dx_CheckHitKey reports a key as held while its code is listed in the file that the
 * environment variable KDL_KEYS names. Only the functions that the parts call are here.
 * Strings come as the VB Declares pass them: a pointer to the string pointer. */
#include <stdio.h>
#include <stdlib.h>
#include <unistd.h>

static int graphs;

static int opens(const char *name)
{
    FILE *file = fopen(name, "rb");
    if (file == NULL)
        return 0;
    fclose(file);
    return 1;
}

int Dx_Init(void) { fprintf(stderr, "Init\n"); return 0; }
int Dx_SetGraphMode(int x, int y, int bits) { fprintf(stderr, "SetGraphMode %d %d %d\n", x, y, bits); return 0; }
int Dx_ChangeWindowMode(int flag) { fprintf(stderr, "ChangeWindowMode %d\n", flag); return 0; }
int Dx_SetDrawScreen(int screen) { fprintf(stderr, "SetDrawScreen %d\n", screen); return 0; }
int Dx_SetDrawBlendMode(int mode, int pal) { fprintf(stderr, "SetDrawBlendMode %d %d\n", mode, pal); return 0; }
int Dx_ChangeFontType(int type) { fprintf(stderr, "ChangeFontType %d\n", type); return 0; }
int Dx_SetFontSize(int size) { fprintf(stderr, "SetFontSize %d\n", size); return 0; }
int Dx_SetDrawBright(int bright) { fprintf(stderr, "SetDrawBright %d\n", bright); return 0; }
int Dx_ClsDrawScreen(int x) { fprintf(stderr, "ClsDrawScreen %d\n", x); return 0; }
int Dx_ScreenFlip(void) { fprintf(stderr, "ScreenFlip\n"); return 0; }
int Dx_StopMusic(void) { fprintf(stderr, "StopMusic\n"); return 0; }
int Dx_PlayMovieToGraph(int graph) { fprintf(stderr, "PlayMovieToGraph %d\n", graph); return 0; }
int Dx_PauseMovieToGraph(int graph) { fprintf(stderr, "PauseMovieToGraph %d\n", graph); return 0; }

int Dx_LoadGraph(const char **name)
{
    fprintf(stderr, "LoadGraph %s\n", *name);
    return opens(*name) ? graphs++ : -1;
}

int Dx_PlayMusic(const char **name, int type)
{
    fprintf(stderr, "PlayMusic %s %d\n", *name, type);
    return opens(*name) ? 0 : -1;
}

int Dx_DrawGraph(int x, int y, int graph, int trans)
{
    fprintf(stderr, "DrawGraph %d %d %d %d\n", x, y, graph, trans);
    return 0;
}

int Dx_DrawRotaGraph(int x, int y, double rate, double angle, int graph, int trans, int turn)
{
    fprintf(stderr, "DrawRotaGraph %d %d %.4g %.4g %d %d %d\n", x, y, rate, angle, graph, trans, turn);
    return 0;
}

int Dx_DrawString(int x, int y, const char **text, int color)
{
    fprintf(stderr, "DrawString %d %d %s %d\n", x, y, *text, color);
    return 0;
}

int Dx_RGB(int r, int g, int b)
{
    fprintf(stderr, "RGB %d %d %d\n", r, g, b);
    return r << 16 | g << 8 | b;
}

int Dx_WaitTimer(int ms)
{
    fprintf(stderr, "WaitTimer %d\n", ms);
    usleep(ms * 1000);
    return 0;
}

int Dx_CheckHitKey(int key)
{
    const char *path = getenv("KDL_KEYS");
    FILE *keys = path != NULL ? fopen(path, "r") : NULL;
    int code, hit = 0;
    fprintf(stderr, "CheckHitKey %d\n", key);
    while (keys != NULL && fscanf(keys, "%d", &code) == 1)
        hit |= code == key;
    if (keys != NULL)
        fclose(keys);
    return hit;
}
