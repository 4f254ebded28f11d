/* Stand-in for kernel32's INI file functions (GetPrivateProfileString, WritePrivateProfileString),
 * which Mono lacks. Built by src/Terremoti.vbproj into libkernel32.so beside Terremoti.exe.
 * Sections "[Section]", "key=value" lines; names matched without regard to case; a path's "\"
 * is read as "/". */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static FILE *open_ini(const char *path, const char *mode)
{
	char name[strlen(path) + 1], *c;
	for (c = strcpy(name, path); *c; c++)
		if (*c == '\\')
			*c = '/';
	return fopen(name, mode);
}

/* The whole file, or NULL where it can't be read. */
static char *read_file(const char *path)
{
	char *text = NULL;
	size_t size = 0;
	FILE *f = open_ini(path, "r");
	if (!f)
		return NULL;
	FILE *out = open_memstream(&text, &size);
	int c;
	while ((c = fgetc(f)) != EOF)
		fputc(c, out);
	fclose(out);
	fclose(f);
	return text;
}

static char *trim(char *s)
{
	char *end = s + strlen(s);
	while (isspace((unsigned char)*s))
		s++;
	while (end > s && isspace((unsigned char)end[-1]))
		*--end = 0;
	return s;
}

/* Whether the line "[name]" opens the section app; -1 where the line opens no section. */
static int section_is(char *line, const char *app)
{
	char *t = trim(line), *close = strchr(t, ']');
	if (*t != '[' || !close)
		return -1;
	*close = 0;
	return strcasecmp(trim(t + 1), app) == 0;
}

/* The value where the line is "key=value" for this key, else NULL. */
static char *value_of(char *line, const char *key)
{
	char *eq = strchr(line, '=');
	if (!eq)
		return NULL;
	*eq = 0;
	return strcasecmp(trim(line), key) == 0 ? trim(eq + 1) : NULL;
}

int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf, int size,
			    const char *path)
{
	char *text = read_file(path), *line, *rest = text, *found = NULL;
	int in_section = 0;
	while (text && !found && (line = strsep(&rest, "\n"))) {
		char copy[strlen(line) + 1];
		int opens = section_is(strcpy(copy, line), app);
		if (opens >= 0)
			in_section = opens;
		else if (in_section)
			found = value_of(line, key);
	}
	const char *value = found ? found : def ? def : "";
	int n = size > 0 ? (int)strnlen(value, size - 1) : 0;
	if (size > 0) {
		memcpy(buf, value, n);
		buf[n] = 0;
	}
	free(text);
	return n;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *path)
{
	char *text = read_file(path), *line, *rest = text, *out_text = NULL;
	size_t out_size = 0;
	FILE *out = open_memstream(&out_text, &out_size);
	int in_section = 0, done = 0;
	while (text && (line = strsep(&rest, "\n"))) {
		char copy[strlen(line) + 1];
		if (!*line && !rest)
			break;
		int opens = section_is(strcpy(copy, line), app);
		if (opens >= 0) {
			if (in_section && !done)
				done = fprintf(out, "%s=%s\n", key, value);
			in_section = opens;
		} else if (in_section && !done && value_of(strcpy(copy, line), key)) {
			done = fprintf(out, "%s=%s\n", key, value);
			continue;
		}
		fprintf(out, "%s\n", line);
	}
	if (!done && !in_section)
		fprintf(out, "[%s]\n", app);
	if (!done)
		fprintf(out, "%s=%s\n", key, value);
	fclose(out);
	FILE *f = open_ini(path, "w");
	int ok = f && fputs(out_text, f) >= 0;
	if (f)
		ok = (fclose(f) == 0) && ok;
	free(out_text);
	free(text);
	return ok;
}
