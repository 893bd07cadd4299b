/*
 * Stand-in for HandsInkRecognizer.DLL, the handwriting recognition engine that CallaVia calls
 * through LORRALOR/src/LORRALOR/COMMON/MultiRecog.cs. No recognition engine is rebuilt: it
 * keeps the character classes, custom filter, resolution, points and strokes it is given, and
 * HandsInkRecognize returns the number of strokes received since the last HandsInkClear, in
 * decimal digits. Only the entry points the code calls.
 */
#include <stdio.h>

enum { HIRAGANA, KATAKANA, ALPHABET, JIS1KANJI, JIS2KANJI, NUMERIC, SYMBOL, PUNCTUATION, CLASSES };

static int g_classes[CLASSES];
static int g_customFilter;
static int g_width, g_height, g_points, g_strokes;
static char g_result[32];

void HandsInkClear(void)
{
	g_points = 0;
	g_strokes = 0;
}

int HandsInkInitialize(void) { HandsInkClear(); return 1; }
void HandsInkClose(void) { HandsInkClear(); }

void HandsInkSetHiragana(int flag) { g_classes[HIRAGANA] = flag; }
void HandsInkSetKatakana(int flag) { g_classes[KATAKANA] = flag; }
void HandsInkSetAlphabet(int flag) { g_classes[ALPHABET] = flag; }
void HandsInkSetJis1Kanji(int flag) { g_classes[JIS1KANJI] = flag; }
void HandsInkSetJis2Kanji(int flag) { g_classes[JIS2KANJI] = flag; }
void HandsInkSetNumeric(int flag) { g_classes[NUMERIC] = flag; }
void HandsInkSetSymbol(int flag) { g_classes[SYMBOL] = flag; }
void HandsInkSetPunctuation(int flag) { g_classes[PUNCTUATION] = flag; }

/* The code arrives as Shift_JIS bytes without a length or terminator, so only the fact that a
 * filter is set is kept. */
void HandsInkSetCustomFilterCode(const unsigned char *code) { g_customFilter = code != NULL; }
void HandsInkClearCustomFilter(void) { g_customFilter = 0; }

int HandsInkSetResolution(int width, int height)
{
	g_width = width;
	g_height = height;
	return width > 0 && height > 0;
}

int HandsInkAddPoint(int x, int y)
{
	g_points++;
	return x >= 0 && y >= 0;
}

int HandsInkAddStroke(void)
{
	if (g_points == 0)
		return 0;
	g_strokes++;
	g_points = 0;
	return 1;
}

const char *HandsInkRecognize(void)
{
	snprintf(g_result, sizeof(g_result), "%d", g_strokes);
	return g_result;
}
