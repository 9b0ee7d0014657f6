/* Stand-in for the Windows API entry points (shell32, user32, gdi32) that Ralvetro's jobs reach, for Mono on X11. */
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <dlfcn.h>

/* No Windows shell posts WM_DROPFILES here: accept the window, report no dropped files. */
long long DragAcceptFiles(void *hwnd, int accept) { return 0; }

int DragQueryFile(void *hdrop, int ifile, char *fname, int fnsize)
{
	if (fname && fnsize > 0) fname[0] = 0;
	return 0;
}

void DragFinish(void *hdrop) {}

/* No shell caches file associations here: nothing to notify. */
void SHChangeNotify(int wEventId, int uFlags, int dwItem1, int dwItem2) {}

/* No Windows desktop takes the wallpaper here: the request is taken and reported done. */
int SystemParametersInfoA(int uAction, int uParam, const char *lpvParam, int fuWinIni) { return 1; }

/* A display DC is a connection to the X display the program runs on ($DISPLAY). */
void *CreateDC(const char *driver, const char *device, const char *output, void *data)
{
	return XOpenDisplay(NULL);
}

int DeleteDC(void *hdc)
{
	return hdc && !XCloseDisplay(hdc);
}

/* Under Mono a bitmap handle from Bitmap.GetHbitmap is a libgdiplus image of its own: deleting the
   handle disposes that image. */
int DeleteObject(void *hobject)
{
	int (*dispose)(void *) = (int (*)(void *))dlsym(dlopen("libgdiplus.so.0", RTLD_LAZY), "GdipDisposeImage");

	return hobject && dispose && !dispose(hobject);
}

/* The colour of screen pixel (x, y) as a COLORREF 0x00BBGGRR; CLR_INVALID (-1) off the screen. */
int GetPixel(void *hdc, int x, int y)
{
	Display *d = hdc;
	XImage *img;
	XColor c;
	int s;

	if (!d) return -1;
	s = DefaultScreen(d);
	if (x < 0 || y < 0 || x >= DisplayWidth(d, s) || y >= DisplayHeight(d, s)) return -1;
	img = XGetImage(d, RootWindow(d, s), x, y, 1, 1, AllPlanes, ZPixmap);
	if (!img) return -1;
	c.pixel = XGetPixel(img, 0, 0);
	XDestroyImage(img);
	XQueryColor(d, DefaultColormap(d, s), &c);
	return (c.red >> 8) | (c.green & 0xFF00) | ((c.blue & 0xFF00) << 8);
}
