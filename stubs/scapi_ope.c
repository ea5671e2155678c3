/*
 * Stand-in for the card reader library scapi_ope.dll, which is a Windows DLL that cannot be had
 * here. It is not the real library: it plays the reader and the card in it from files, so the
 * program's own code can run. Built with gcc into libscapi_ope.so, which Mono loads for the
 * Declares of src/SCAPI_COM.vb and src/SCAPI_OPE.vb.
 *
 * The readers are the folders inside the folder named by SCAPI_READERS. A card is files in its
 * reader's folder: card.txt (lines: ATR in hex, card type, then card_sn, chip, os, pre_perso and
 * perso for GetCardInfo) and one file per applet, named by its AID in hex, holding block 0 as
 * raw bytes. A reader folder without card.txt is a reader with no card.
 */
#include <dirent.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define SCAPI_FAILED (-1)
#define STATUS_APPLICATION_NOT_EXIST 1101
#define STATUS_INPUT_INCORRECT 1202
#define STATUS_UNKNOWN_READER 2001
#define STATUS_NO_CARD_PRESENT 2002
#define STATUS_READER_NOT_OPEN_YET 2003

#define CARD_LINES 7

static char reader_dir[PATH_MAX]; /* empty while no reader is open */
static char applet_file[PATH_MAX]; /* empty while no applet is selected */

static short fail(int *status, int code)
{
    *status = code;
    return SCAPI_FAILED;
}

/* Writes text over the start of the caller's buffer, never past its length and with no NUL. */
static void fill(char *buf, const char *text)
{
    size_t n = strlen(text), room = strlen(buf);
    memcpy(buf, text, n < room ? n : room);
}

static int is_reader(const struct dirent *e)
{
    return e->d_type == DT_DIR && e->d_name[0] != '.';
}

/* Lists the reader folders by name; returns their count, or -1 when the folder can't be read. */
static int list_readers(struct dirent ***names)
{
    const char *root = getenv("SCAPI_READERS");
    return root ? scandir(root, names, is_reader, alphasort) : -1;
}

/* Reads card.txt of the open reader into lines; returns 0, or the status code of the failure. */
static int read_card(char lines[CARD_LINES][256])
{
    char path[PATH_MAX];
    FILE *f;
    int i;

    if (!reader_dir[0])
        return STATUS_READER_NOT_OPEN_YET;
    snprintf(path, sizeof path, "%s/card.txt", reader_dir);
    f = fopen(path, "r");
    if (!f)
        return STATUS_NO_CARD_PRESENT;
    for (i = 0; i < CARD_LINES; i++) {
        if (!fgets(lines[i], 256, f))
            lines[i][0] = 0;
        lines[i][strcspn(lines[i], "\r\n")] = 0;
    }
    fclose(f);
    return 0;
}

short SetDebugOption(int debug_level)
{
    (void)debug_level;
    return 0;
}

short ListReader(char *list, int *status)
{
    struct dirent **names;
    char entry[NAME_MAX + 3];
    size_t used = 0, room = strlen(list);
    int i, count = list_readers(&names);

    if (count < 0)
        return fail(status, STATUS_UNKNOWN_READER);
    for (i = 0; i < count; i++) {
        size_t n = snprintf(entry, sizeof entry, "%02d%s", (int)strlen(names[i]->d_name), names[i]->d_name);
        if (used + n <= room) {
            memcpy(list + used, entry, n);
            used += n;
        }
        free(names[i]);
    }
    free(names);
    *status = 0;
    return 0;
}

short OpenReader(const char *name, int *status)
{
    struct dirent **names;
    int i, count = list_readers(&names), found = 0;

    for (i = 0; i < count; i++) {
        found |= strcmp(names[i]->d_name, name) == 0;
        free(names[i]);
    }
    if (count >= 0)
        free(names);
    if (!found)
        return fail(status, STATUS_UNKNOWN_READER);
    snprintf(reader_dir, sizeof reader_dir, "%s/%s", getenv("SCAPI_READERS"), name);
    applet_file[0] = 0;
    *status = 0;
    return 0;
}

short CloseReader(void)
{
    reader_dir[0] = 0;
    applet_file[0] = 0;
    return 0;
}

short GetCardStatus(char *atr, int *atr_len, int timeout, int *card_type, int *status)
{
    char card[CARD_LINES][256];
    int rc = read_card(card);

    (void)timeout;
    if (rc)
        return fail(status, rc);
    fill(atr, card[0]);
    *atr_len = (int)strlen(card[0]) / 2;
    *card_type = atoi(card[1]);
    *status = 0;
    return 0;
}

short GetCardInfo(char *card_sn, char *chip, char *os, char *pre_perso, char *perso, int *status)
{
    char card[CARD_LINES][256];
    char *fields[] = {card_sn, chip, os, pre_perso, perso};
    int i, rc = read_card(card);

    if (rc)
        return fail(status, rc);
    for (i = 0; i < 5; i++)
        fill(fields[i], card[i + 2]);
    *status = 0;
    return 0;
}

short SelectApplet(const unsigned char *aid, int aid_size, int *status)
{
    char card[CARD_LINES][256], path[PATH_MAX];
    int i, rc = read_card(card), n;
    FILE *f;

    if (rc)
        return fail(status, rc);
    n = snprintf(path, sizeof path, "%s/", reader_dir);
    for (i = 0; i < aid_size && n < PATH_MAX - 3; i++)
        n += snprintf(path + n, sizeof path - n, "%02X", aid[i]);
    f = fopen(path, "rb");
    if (!f)
        return fail(status, STATUS_APPLICATION_NOT_EXIST);
    fclose(f);
    strcpy(applet_file, path);
    *status = 0;
    return 0;
}

short ReadData(int block_id, int offset, int data_size, char *data_buf, int *status)
{
    char card[CARD_LINES][256];
    int rc = read_card(card);
    FILE *f;
    size_t got = 0;

    if (rc)
        return fail(status, rc);
    if (!applet_file[0])
        return fail(status, STATUS_APPLICATION_NOT_EXIST);
    if (block_id != 0 || offset < 0 || data_size < 0)
        return fail(status, STATUS_INPUT_INCORRECT);
    f = fopen(applet_file, "rb");
    if (f && fseek(f, offset, SEEK_SET) == 0)
        got = fread(data_buf, 1, (size_t)data_size, f);
    if (f)
        fclose(f);
    if (got < (size_t)data_size)
        return fail(status, STATUS_INPUT_INCORRECT);
    *status = 0;
    return 0;
}
