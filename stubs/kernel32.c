/* Stand-in for the Windows library kernel32, which can't be had here: a small C library that Mono
   loads for the code's Lib "kernel32" Declares, with only the members they name. It reads and writes
   real INI files and gives the file system id of "/" (standing for C:) as the volume serial.
   Mono hands each Declare's String over as a UTF-8 char* buffer, also under Declare Unicode, and
   copies the buffer back into the string. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/statvfs.h>

/* A Windows path with slashes for backslashes, to be freed. */
static char *unix_path(const char *path) {
    char *copy = strdup(path), *c;
    for (c = copy; *c; c++)
        if (*c == '\\') *c = '/';
    return copy;
}

static char *trim(char *text) {
    char *end;
    while (isspace((unsigned char)*text)) text++;
    end = text + strlen(text);
    while (end > text && isspace((unsigned char)end[-1])) *--end = '\0';
    return text;
}

/* The whole file, to be freed; NULL when it can't be read. */
static char *read_all(const char *path) {
    FILE *file = fopen(path, "rb");
    char *text;
    long size;
    if (!file) return NULL;
    fseek(file, 0, SEEK_END);
    size = ftell(file);
    rewind(file);
    text = malloc(size + 1);
    text[fread(text, 1, size, file)] = '\0';
    fclose(file);
    return text;
}

/* The next line of the text without its line end, to be freed; NULL at the end. */
static char *next_line(char **position) {
    char *start = *position, *end;
    size_t length;
    if (!start || !*start) return NULL;
    end = strchr(start, '\n');
    length = end ? (size_t)(end - start) : strlen(start);
    *position = end ? end + 1 : start + length;
    if (length && start[length - 1] == '\r') length--;
    return strndup(start, length);
}

/* 1 when the line is a [section] header, setting in_section to whether it names the section. */
static int is_section_header(const char *line, const char *section, int *in_section) {
    char *copy = strdup(line), *name = trim(copy), *end = strchr(name, ']');
    int header = *name == '[' && end;
    if (header) {
        *end = '\0';
        *in_section = strcasecmp(trim(name + 1), section) == 0;
    }
    free(copy);
    return header;
}

/* The value of the line when it is key=value for the key, to be freed; else NULL. */
static char *value_of_key(const char *line, const char *key) {
    char *copy = strdup(line), *equals = strchr(copy, '='), *value = NULL;
    if (equals) {
        *equals = '\0';
        if (strcasecmp(trim(copy), key) == 0) value = strdup(trim(equals + 1));
    }
    free(copy);
    return value;
}

int GetPrivateProfileStringW(const char *section, const char *key, const char *default_value,
                             char *returned, int size, const char *file_name) {
    char *path = unix_path(file_name), *text = read_all(path), *position = text, *line;
    char *value = NULL;
    const char *result;
    int in_section = 0, length;
    while (!value && (line = next_line(&position))) {
        if (!is_section_header(line, section, &in_section) && in_section) value = value_of_key(line, key);
        free(line);
    }
    result = value ? value : default_value ? default_value : "";
    length = strlen(result);
    if (length > size - 1) length = size - 1;
    if (length < 0) length = 0;
    memcpy(returned, result, length);
    if (size > 0) returned[length] = '\0';
    free(value);
    free(text);
    free(path);
    return length;
}

int WritePrivateProfileStringW(const char *section, const char *key, const char *value,
                               const char *file_name) {
    char *path = unix_path(file_name), *text = read_all(path), *position = text, *line, *old_value;
    int in_section = 0, was_in_section, written = 0;
    FILE *file = fopen(path, "w");
    free(path);
    if (!file) {
        free(text);
        return 0;
    }
    while ((line = next_line(&position))) {
        was_in_section = in_section;
        if (is_section_header(line, section, &in_section)) {
            if (was_in_section && !written) written = fprintf(file, "%s=%s\n", key, value);
            fprintf(file, "%s\n", line);
        } else if (in_section && !written && (old_value = value_of_key(line, key))) {
            written = fprintf(file, "%s=%s\n", key, value);
            free(old_value);
        } else {
            fprintf(file, "%s\n", line);
        }
        free(line);
    }
    if (!written) {
        if (!in_section) fprintf(file, "[%s]\n", section);
        fprintf(file, "%s=%s\n", key, value);
    }
    free(text);
    return fclose(file) == 0;
}

int GetVolumeInformationA(const char *root_path, char *volume_name, int volume_name_size,
                          unsigned int *serial_number, unsigned int *maximum_component_length,
                          unsigned int *file_system_flags, char *file_system_name,
                          int file_system_name_size) {
    struct statvfs status;
    char *path;
    int found;
    if (isalpha((unsigned char)root_path[0]) && root_path[1] == ':') root_path += 2;
    path = unix_path(root_path);
    found = statvfs(path, &status) == 0;
    free(path);
    if (!found) return 0;
    *serial_number = (unsigned int)status.f_fsid;
    *maximum_component_length = status.f_namemax;
    *file_system_flags = 0;
    if (volume_name_size > 0) volume_name[0] = '\0';
    if (file_system_name_size > 0) file_system_name[0] = '\0';
    return 1;
}
