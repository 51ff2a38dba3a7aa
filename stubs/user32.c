/*
 * Stand-in for the Windows user32.dll under Mono on X11: only the five functions that
 * Form1.CaptureScreen and Form1.CaptureActiveWindow declare. A window handle is an X window id
 * (0 means the root window), and a DC is a libgdiplus Graphics on that X drawable, which is what
 * Mono's gdi32.dll BitBlt (libgdiplus) copies from. Mapped for Mono by a dllmap in part.exe.config.
 */
#include <stdint.h>
#include <X11/Xlib.h>

typedef struct { int left, top, right, bottom; } RECT;

int GdipCreateFromXDrawable_linux(Drawable d, Display *dpy, void **graphics);
int GdipDeleteGraphics(void *graphics);

static Display *dpy;

static Display *display(void)
{
	if (!dpy)
		dpy = XOpenDisplay(NULL);
	return dpy;
}

/* The top-level window that has the input focus, else the topmost viewable top-level window. */
void *GetForegroundWindow(void)
{
	Display *d = display();
	Window root = DefaultRootWindow(d), w, parent, *children = NULL;
	unsigned int n, i;
	int revert;

	XGetInputFocus(d, &w, &revert);
	if (w != None && w != PointerRoot) {
		while (XQueryTree(d, w, &root, &parent, &children, &n) && parent != root) {
			if (children)
				XFree(children);
			children = NULL;
			w = parent;
		}
		if (children)
			XFree(children);
		return (void *)(uintptr_t)w;
	}
	w = 0;
	if (XQueryTree(d, root, &root, &parent, &children, &n)) {
		for (i = n; i > 0 && !w; i--) {
			XWindowAttributes a;
			if (XGetWindowAttributes(d, children[i - 1], &a) && a.map_state == IsViewable)
				w = children[i - 1];
		}
		if (children)
			XFree(children);
	}
	return (void *)(uintptr_t)w;
}

/* The window's left, top, right and bottom on the root window. */
int GetWindowRect(void *hwnd, RECT *rc)
{
	Display *d = display();
	Window w = (Window)(uintptr_t)hwnd, child;
	XWindowAttributes a;
	int x, y;

	if (!XGetWindowAttributes(d, w, &a))
		return 0;
	XTranslateCoordinates(d, w, DefaultRootWindow(d), 0, 0, &x, &y, &child);
	rc->left = x;
	rc->top = y;
	rc->right = x + a.width;
	rc->bottom = y + a.height;
	return 1;
}

void *GetWindowDC(void *hwnd)
{
	Display *d = display();
	Drawable w = hwnd ? (Drawable)(uintptr_t)hwnd : DefaultRootWindow(d);
	void *g = NULL;

	XSync(d, False);
	GdipCreateFromXDrawable_linux(w, d, &g);
	return g;
}

void *GetDC(void *hwnd)
{
	return GetWindowDC(hwnd);
}

void *ReleaseDC(void *hwnd, void *hdc)
{
	(void)hwnd;
	return (void *)(uintptr_t)(GdipDeleteGraphics(hdc) == 0);
}
