/* Stand-in for Windows' user32 (see README): only the five window calls that Module1 imports.
 * It keeps a style and a rectangle per window handle, so that what SetWindowLong and
 * SetWindowLongPtr store, GetWindowLong returns, and what MoveWindow sets, GetWindowRect
 * returns. Each call prints one line on standard error. Built beside fullscreenit.exe as
 * libuser32.so, which Mono loads for "user32" and "user32.dll". */
#include <stdint.h>
#include <stdio.h>

typedef struct { int left, top, right, bottom; } RECT;
typedef struct { intptr_t hwnd; intptr_t style; RECT rect; } WINDOW;

#define MAX_WINDOWS 64
static WINDOW windows[MAX_WINDOWS];
static int window_count;

static WINDOW *find_window(intptr_t hwnd)
{
    for (int i = 0; i < window_count; i++)
        if (windows[i].hwnd == hwnd)
            return &windows[i];
    if (window_count == MAX_WINDOWS)
        return NULL;
    windows[window_count].hwnd = hwnd;
    return &windows[window_count++];
}

intptr_t SetWindowLongPtr(intptr_t hwnd, int index, intptr_t value)
{
    WINDOW *w = find_window(hwnd);
    intptr_t old = w ? w->style : 0;
    if (w) w->style = value;
    fprintf(stderr, "user32: SetWindowLongPtr(%ld, %d, 0x%lx)\n", (long)hwnd, index, (long)value);
    return old;
}

int SetWindowLong(intptr_t hwnd, int index, int value)
{
    WINDOW *w = find_window(hwnd);
    int old = w ? (int)w->style : 0;
    if (w) w->style = value;
    fprintf(stderr, "user32: SetWindowLong(%ld, %d, 0x%x)\n", (long)hwnd, index, value);
    return old;
}

int GetWindowLong(intptr_t hwnd, int index)
{
    WINDOW *w = find_window(hwnd);
    int style = w ? (int)w->style : 0;
    fprintf(stderr, "user32: GetWindowLong(%ld, %d) = 0x%x\n", (long)hwnd, index, style);
    return style;
}

/* Module1 declares the handle of GetWindowRect as a 32-bit Integer. */
int GetWindowRect(int hwnd, RECT *rect)
{
    WINDOW *w = find_window(hwnd);
    if (!w || !rect)
        return 0;
    *rect = w->rect;
    fprintf(stderr, "user32: GetWindowRect(%d) = %d, %d, %d, %d\n", hwnd,
            rect->left, rect->top, rect->right, rect->bottom);
    return 1;
}

int MoveWindow(intptr_t hwnd, int x, int y, int width, int height, int repaint)
{
    WINDOW *w = find_window(hwnd);
    if (!w)
        return 0;
    w->rect.left = x;
    w->rect.top = y;
    w->rect.right = x + width;
    w->rect.bottom = y + height;
    fprintf(stderr, "user32: MoveWindow(%ld, %d, %d, %d, %d, %d)\n", (long)hwnd, x, y, width, height, repaint);
    return 1;
}
