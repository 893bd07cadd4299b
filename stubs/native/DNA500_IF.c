/*
 * Stand-in for DNA500_IF.DLL, the notepad's pen-file reader that CallaVia calls
 * (LORRALOR/src/LORRALOR/COMMON/DNT/CClsFileParser.cs). It reads the .dnt layout
 * for real: the 44-byte header, the 8-byte point records from
 * ulStartPoint for ulFirmver bytes, the rotation by lRotation quarter turns, and the strokes
 * (pen down .. pen up). Only the entry points CClsFileParser calls. Sizes are record counts.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
	uint32_t ulID, ulHard, ulVersion, ulDecVersion;
	int32_t lDotperInch;
	uint32_t lPageW, lPageH, lRotation, ulFirmver, ulStartPoint, ulReserved;
} INK_FILE_HEADER;

typedef struct { uint16_t usStatus, usColor, x, y; } PEN_STROKE_DATA;
typedef struct { uint16_t x, y; } PEN_EACH_STORKE_DATA;

typedef struct { unsigned char *data; size_t size; } INKFILE;

enum { PENMOVE = 0, PENDOWN = 1, PENUP = 2 };

/* The buffer that DNA500_AnalyzeAndLock walks, one stroke per call. */
static PEN_STROKE_DATA *g_strokes;
static uint32_t g_count, g_next;

void *DNA500_Open(const char *fileName)
{
	FILE *f = fopen(fileName, "rb");
	if (!f)
		return NULL;
	INKFILE *ink = calloc(1, sizeof(INKFILE));
	fseek(f, 0, SEEK_END);
	long size = ftell(f);
	fseek(f, 0, SEEK_SET);
	ink->data = malloc(size > 0 ? size : 1);
	ink->size = fread(ink->data, 1, size > 0 ? size : 0, f);
	fclose(f);
	return ink;
}

void DNA500_Close(void *hInkfile)
{
	INKFILE *ink = hInkfile;
	if (ink) {
		free(ink->data);
		free(ink);
	}
}

/* 1 when the file holds a header whose point records start inside the file, else 0. */
uint32_t DNA500_GetHeader(INK_FILE_HEADER *hdr, void *hInkfile)
{
	INKFILE *ink = hInkfile;
	if (!ink || ink->size < sizeof(INK_FILE_HEADER))
		return 0;
	memcpy(hdr, ink->data, sizeof(INK_FILE_HEADER));
	return hdr->ulStartPoint <= ink->size ? 1 : 0;
}

void DNA500_GetStrokeSize(uint32_t *size, INK_FILE_HEADER *hdr, void *hInkfile)
{
	INKFILE *ink = hInkfile;
	size_t avail = ink->size - hdr->ulStartPoint;
	size_t bytes = hdr->ulFirmver < avail ? hdr->ulFirmver : avail;
	*size = (uint32_t)(bytes / sizeof(PEN_STROKE_DATA));
}

uint32_t DNA500_GetStrokes(void *buf, INK_FILE_HEADER *hdr, uint32_t size, void *hInkfile)
{
	uint32_t have;
	DNA500_GetStrokeSize(&have, hdr, hInkfile);
	if (size > have)
		size = have;
	memcpy(buf, ((INKFILE *)hInkfile)->data + hdr->ulStartPoint, size * sizeof(PEN_STROKE_DATA));
	return size;
}

/* Each clockwise quarter turn maps (x, y) in a W x H page to (H - y, x); the page becomes H x W. */
void DNA500_RotateStrokes(void *dst, void *src, uint32_t size, INK_FILE_HEADER *hdr)
{
	PEN_STROKE_DATA *out = dst;
	memcpy(dst, src, size * sizeof(PEN_STROKE_DATA));
	uint32_t w = hdr->lPageW, h = hdr->lPageH;
	for (uint32_t turn = 0; turn < hdr->lRotation % 4; turn++) {
		for (uint32_t i = 0; i < size; i++) {
			uint16_t x = out[i].x;
			out[i].x = (uint16_t)(h - out[i].y);
			out[i].y = x;
		}
		uint32_t t = w; w = h; h = t;
	}
}

void DNA500_SetStrokesBuffer(PEN_STROKE_DATA *strokes, uint32_t size)
{
	free(g_strokes);
	g_strokes = malloc((size ? size : 1) * sizeof(PEN_STROKE_DATA));
	memcpy(g_strokes, strokes, size * sizeof(PEN_STROKE_DATA));
	g_count = size;
	g_next = 0;
}

/* The points of the next stroke, from its pen-down record to its pen-up record (or to the next
 * pen down or the end); NULL when no stroke is left. Records outside a stroke are skipped. */
void *DNA500_AnalyzeAndLock(uint32_t *strokeSize, uint16_t *penColor)
{
	while (g_next < g_count && g_strokes[g_next].usStatus != PENDOWN)
		g_next++;
	if (g_next >= g_count)
		return NULL;
	uint32_t first = g_next++;
	while (g_next < g_count && g_strokes[g_next].usStatus == PENMOVE)
		g_next++;
	if (g_next < g_count && g_strokes[g_next].usStatus == PENUP)
		g_next++;
	*strokeSize = g_next - first;
	*penColor = g_strokes[first].usColor;
	PEN_EACH_STORKE_DATA *points = malloc(*strokeSize * sizeof(PEN_EACH_STORKE_DATA));
	for (uint32_t i = 0; i < *strokeSize; i++) {
		points[i].x = g_strokes[first + i].x;
		points[i].y = g_strokes[first + i].y;
	}
	return points;
}

void DNA500_Free(void *strokes)
{
	free(strokes);
}
