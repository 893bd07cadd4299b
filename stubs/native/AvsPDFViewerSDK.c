/*
 * Stand-in for the AvsPDFViewerSDK PDF renderer that CallaVia's image window calls through
 * LORRALOR/src/PDFViewer/Wrapper.cs. No renderer is rebuilt: opening a PDF file takes the
 * page count and page sizes (points, from each page object's /MediaBox, else the /Pages
 * object's, else A4) from the file's uncompressed page objects, in file order; drawing leaves the
 * page white. Page numbers start at 1. Only the entry points the code calls.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct { int cx, cy; } SIZE;
typedef struct { int x, y; } POINT;

typedef struct {
	int open;
	int pages;
	SIZE *sizes;
} VIEWER;

void *PdfvCiCreateViewerDocument(void)
{
	return calloc(1, sizeof(VIEWER));
}

void PdfvCiCloseDocument(void *viewer)
{
	VIEWER *v = viewer;
	free(v->sizes);
	v->sizes = NULL;
	v->pages = 0;
	v->open = 0;
}

void PdfvCiDeleteViewerDocument(void *viewer)
{
	PdfvCiCloseDocument(viewer);
	free(viewer);
}

static const char *find(const char *from, const char *end, const char *what)
{
	size_t n = strlen(what);
	for (; from + n <= end; from++)
		if (memcmp(from, what, n) == 0)
			return from;
	return NULL;
}

static const char *find_back(const char *from, const char *start, const char *what)
{
	size_t n = strlen(what);
	for (; from >= start; from--)
		if (memcmp(from, what, n) == 0)
			return from;
	return start;
}

/* The /MediaBox [x1 y1 x2 y2] between from and end, as a width and height in points. */
static int media_box(const char *from, const char *end, SIZE *size)
{
	const char *box = find(from, end, "/MediaBox");
	double v[4];
	char text[128];
	if (!box)
		return 0;
	box = memchr(box, '[', end - box);
	if (!box)
		return 0;
	size_t n = end - box < (long)sizeof(text) - 1 ? (size_t)(end - box) : sizeof(text) - 1;
	memcpy(text, box + 1, n);
	text[n] = '\0';
	if (sscanf(text, "%lf %lf %lf %lf", &v[0], &v[1], &v[2], &v[3]) != 4)
		return 0;
	size->cx = (int)(v[2] - v[0] + 0.5);
	size->cy = (int)(v[3] - v[1] + 0.5);
	return 1;
}

int PdfvCiOpenDocument(void *viewer, const char *fileName, const char *password, unsigned int loadStart,
	const char *appName, const char *keyName, const char *value)
{
	VIEWER *v = viewer;
	PdfvCiCloseDocument(v);
	FILE *f = fopen(fileName, "rb");
	if (!f)
		return 0;
	fseek(f, 0, SEEK_END);
	long length = ftell(f);
	fseek(f, 0, SEEK_SET);
	char *data = malloc(length + 1);
	length = (long)fread(data, 1, length, f);
	fclose(f);
	const char *end = data + length;
	SIZE inherited = { 595, 842 };
	if (length < 5 || memcmp(data, "%PDF", 4) != 0) {
		free(data);
		return 0;
	}
	for (const char *p = data; (p = find(p, end, "/Type")) != NULL; p += 5) {
		const char *q = p + 5;
		while (q < end && (*q == ' ' || *q == '\r' || *q == '\n' || *q == '\t'))
			q++;
		if (end - q < 7 || memcmp(q, "/Page", 5) != 0 || (isalnum((unsigned char)q[5]) && q[5] != 's')
			|| (q[5] == 's' && isalnum((unsigned char)q[6])))
			continue;
		const char *obj = find_back(p, data, " obj");
		const char *objEnd = find(p, end, "endobj");
		if (!objEnd)
			objEnd = end;
		if (q + 5 < end && q[5] == 's') {
			media_box(obj, objEnd, &inherited);
			continue;
		}
		v->sizes = realloc(v->sizes, (v->pages + 1) * sizeof(SIZE));
		v->sizes[v->pages].cx = v->sizes[v->pages].cy = 0;
		media_box(obj, objEnd, &v->sizes[v->pages]);
		v->pages++;
	}
	for (int i = 0; i < v->pages; i++)
		if (v->sizes[i].cx == 0)
			v->sizes[i] = inherited;
	free(data);
	v->open = v->pages > 0;
	return v->open;
}

int PdfvCiIsOpen(void *viewer)
{
	return ((VIEWER *)viewer)->open;
}

int PdfvCiGetPageCount(void *viewer)
{
	return ((VIEWER *)viewer)->pages;
}

SIZE PdfvCiGetPageSize(void *viewer, int pageNo)
{
	VIEWER *v = viewer;
	SIZE none = { 0, 0 };
	return (pageNo >= 1 && pageNo <= v->pages) ? v->sizes[pageNo - 1] : none;
}

/* The page stays white: nothing is drawn. */
void PdfvCiDrawPage(void *viewer, int pageNo, void *hdc, POINT *dispOrg, float scale, int drawBg)
{
}
