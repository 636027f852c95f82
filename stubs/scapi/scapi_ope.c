/* Stand-in for the vendor's native SCAPI library ("scapi_ope.dll", built as libscapi_ope.so), the
 * card reader, the card in it, the SAM and the fingerprint sensor. There is no hardware here: each
 * reader is a text file in the folder named by $SCAPI_READERS (file name = reader name, readers
 * sorted by name) of key=value lines that describe the card in it and the person at the reader
 * (see stubs/readers). Every call answers from that file and its own inputs; what the card stores
 * (PIN, tries left, authorization method) is written back to the file. The session (the selected
 * applet, a successful verification) lives here until the reader is closed or reopened.
 * Results: 0 success; -1 with a SCAPI status, -2 with an SCard code, -6 with a sensor code.
 * Text buffers are the caller's space-filled strings: filled to their length, padded with spaces. */
#define _GNU_SOURCE
#include <ctype.h>
#include <dirent.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>

#define MAX_KV 256
#define MAX_TRIES 3                 /* a right PIN resets the tries to this */
#define SCARD_W_UNRESPONSIVE_CARD ((int)0x80100066)  /* a reversed card does not answer */
#define PB_NO_FINGER 51             /* sensor: nothing to score on an empty sensor */
#define FP_W 32                     /* sensor image: width, height (px), resolution (dpi) */
#define FP_H 40
#define FP_DPI 500
#define FP_WINDOW_MS 10000          /* capture window after MOC_Init */
#define ADM_AID "A000000084060002"

static char path[4096];             /* the open reader's file; "" when no reader is open */
static char *key[MAX_KV], *val[MAX_KV];  /* the card file's lines; val NULL for a line with no '=' */
static int nkv;
static char sel[64];                /* the selected applet's AID, hex */
static int verified, fp_verified;   /* this session verified the holder (by PIN or FP) / by FP */
static int fp_req = 1, fp_got;      /* fingers asked for / matched, as bits: 1 first, 2 second */
static char snapped[256];           /* what MOC_SnapImage took from the sensor */
static int has_snap;
static struct timespec moc_start;

static short fail(int *st, int code) { *st = code; return -1; }
static short ok(int *st) { *st = 0; return 0; }

/* ---- the card file ---- */

static int load(void) {
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    for (int i = 0; i < nkv; i++) free(key[i]);
    nkv = 0;
    char *line = NULL;
    size_t cap = 0;
    ssize_t n;
    while (nkv < MAX_KV && (n = getline(&line, &cap, f)) >= 0) {
        while (n > 0 && (line[n - 1] == '\n' || line[n - 1] == '\r')) line[--n] = 0;
        char *eq = strchr(line, '=');
        if (eq) *eq = 0;
        key[nkv] = line;
        val[nkv++] = eq ? eq + 1 : NULL;
        line = NULL;
        cap = 0;
    }
    free(line);
    fclose(f);
    return 1;
}

static void save(void) {
    FILE *f = fopen(path, "w");
    if (!f) return;
    for (int i = 0; i < nkv; i++)
        if (val[i]) fprintf(f, "%s=%s\n", key[i], val[i]);
        else fprintf(f, "%s\n", key[i]);
    fclose(f);
}

static int find(const char *k) {
    for (int i = 0; i < nkv; i++)
        if (val[i] && !strcmp(key[i], k)) return i;
    return -1;
}

static const char *get(const char *k) { int i = find(k); return i < 0 ? "" : val[i]; }

static const char *getf(const char *fmt, ...) {
    char k[300];
    va_list ap;
    va_start(ap, fmt);
    vsnprintf(k, sizeof k, fmt, ap);
    va_end(ap);
    return get(k);
}

static void set(const char *k, const char *v) {
    int i = find(k);
    char *line = malloc(strlen(k) + strlen(v) + 2);  /* before freeing: v may lie in the old line */
    strcpy(line, k);
    char *nv = strcpy(line + strlen(k) + 1, v);
    if (i < 0) {
        if (nkv == MAX_KV) { free(line); return; }
        i = nkv++;
    } else free(key[i]);
    key[i] = line;
    val[i] = nv;
}

static void set_int(const char *k, int v) { char s[16]; snprintf(s, sizeof s, "%d", v); set(k, v < 0 ? "0" : s); }

/* an applet is on the card when some key names it: "<AID>.state", "<AID>.<block>" */
static int applet(const char *aid) {
    size_t n = strlen(aid);
    for (int i = 0; i < nkv; i++)
        if (val[i] && !strncmp(key[i], aid, n) && key[i][n] == '.') return 1;
    return 0;
}

static int by_pin(void) { return strcasecmp(get("authorize"), "FP") != 0; }  /* PIN unless "FP" */
static int tries(void) { return find("tries") < 0 ? MAX_TRIES : atoi(get("tries")); }

/* s's first n characters (spaces past its end) into buf, filled to buf's length */
static void put(char *buf, const char *s, int n) {
    size_t len = buf ? strlen(buf) : 0, sl = strlen(s);
    for (size_t i = 0; i < len; i++) buf[i] = (n < 0 || (int)i < n) && i < sl ? s[i] : ' ';
}

/* the reader must be open and hold a card the right way round; reloads the card file */
static short card(int *st) {
    if (!*path) return fail(st, 2003);
    if (!load()) return fail(st, 2001);
    if (!strcmp(get("card"), "reversed")) { *st = SCARD_W_UNRESPONSIVE_CARD; return -2; }
    if (strcmp(get("card"), "inserted")) return fail(st, 2002);
    return ok(st);
}
#define CARD(st) do { short rc_ = card(st); if (rc_) return rc_; } while (0)

/* ---- readers ---- */

static int visible(const struct dirent *d) { return d->d_name[0] != '.'; }
static int by_name(const struct dirent **a, const struct dirent **b) { return strcmp((*a)->d_name, (*b)->d_name); }

/* the reader files, sorted by name; -1 when the folder can't be read */
static int readers(struct dirent ***d) {
    const char *dir = getenv("SCAPI_READERS");
    return dir ? scandir(dir, d, visible, by_name) : -1;
}

static void free_readers(struct dirent **d, int n) {
    for (int i = 0; i < n; i++) free(d[i]);
    if (n >= 0) free(d);
}

/* the readers as entries of the name's length in two decimal digits followed by the name */
short ListReader(char *list, int *st) {
    struct dirent **d;
    int n = readers(&d);
    char out[8192];
    size_t used = 0, room = list ? strlen(list) : 0;
    if (room >= sizeof out) room = sizeof out - 1;
    out[0] = 0;
    for (int i = 0; i < n; i++) {
        size_t l = strlen(d[i]->d_name);
        if (l < 100 && used + 2 + l <= room) used += sprintf(out + used, "%02zu%s", l, d[i]->d_name);
    }
    free_readers(d, n);
    put(list, out, -1);
    return ok(st);
}

short List_Reader(char *list, int *err) { return ListReader(list, err); }

void CloseReader(void) {
    *path = *sel = 0;
    verified = fp_verified = fp_got = has_snap = 0;
    fp_req = 1;
}

/* opens the reader by name ("" = the first reader); fails as card() does when its card is not usable */
static short open_reader(const char *name, int *st) {
    char n[256];
    snprintf(n, sizeof n, "%s", name ? name : "");
    for (size_t l = strlen(n); l > 0 && n[l - 1] == ' '; ) n[--l] = 0;
    CloseReader();
    if (!*n) {
        struct dirent **d;
        int c = readers(&d);
        if (c > 0) snprintf(n, sizeof n, "%s", d[0]->d_name);
        free_readers(d, c);
    }
    if (!*n || strchr(n, '/') || !getenv("SCAPI_READERS")) return fail(st, 2001);
    snprintf(path, sizeof path, "%s/%s", getenv("SCAPI_READERS"), n);
    if (access(path, R_OK)) { *path = 0; return fail(st, 2001); }
    short rc = card(st);
    if (rc) *path = 0;
    return rc;
}

short OpenReader(char *reader, int *st) { return open_reader(reader, st); }

short Open_Reader(const char *name, int *card_type, int *err) {
    short rc = open_reader(name, err);
    if (!rc) *card_type = atoi(get("type"));
    return rc;
}

/* the atr; attempt is the PIN tries left on the card */
short GetCardStatus(char *atr, int *atr_len, int card_type, int *attempt, int *st) {
    (void)card_type;
    CARD(st);
    put(atr, get("atr"), -1);
    *atr_len = (int)strlen(get("atr"));
    *attempt = tries();
    return ok(st);
}

/* 002 names its outputs CID, app version, serial, temp id, holder name */
short GetCardInfo(char *card_id, char *exp_date, char *approve_info, char *vendor_id, char *issue_date, int *st) {
    CARD(st);
    put(card_id, get("cid"), -1);
    put(exp_date, get("exp_date"), -1);
    put(approve_info, get("approve_info"), -1);
    put(vendor_id, get("vendor_id"), -1);
    put(issue_date, get("issue_date"), -1);
    return ok(st);
}

/* ---- applets and data ---- */

static short select_aid(const char *aid, int *st) {
    char a[64];
    size_t i;
    CARD(st);
    for (i = 0; aid[i] && aid[i] != ' ' && i < sizeof a - 1; i++) a[i] = (char)toupper((unsigned char)aid[i]);
    a[i] = 0;
    *sel = 0;
    if (!applet(a)) return fail(st, strcmp(a, "434D") ? 1101 : 1202);
    strcpy(sel, a);
    return ok(st);
}

short SelectApplet(const unsigned char *aid, int aid_len, int *st) {
    char hex[64] = "";
    for (int i = 0; i < aid_len && i < 31; i++) sprintf(hex + 2 * i, "%02X", aid[i]);
    return select_aid(hex, st);
}

short Select_Applet(const char *aid, int *err) { return select_aid(aid ? aid : "", err); }

/* size characters of the selected applet's block from offset; past the text's end, spaces */
static short read_block(int block, int offset, int size, char *buf, int *st) {
    CARD(st);
    if (!*sel) return fail(st, 1024);
    char k[96];
    snprintf(k, sizeof k, "%s.%d", sel, block);
    if (find(k) < 0) return fail(st, 1212);
    if (offset < 0 || size < 0) return fail(st, 1202);
    const char *t = get(k);
    put(buf, (size_t)offset < strlen(t) ? t + offset : "", size);
    return ok(st);
}

short ReadData(int block, int offset, int size, char *buf, int *st) { return read_block(block, offset, size, buf, st); }

short Read_Data(int type, int block, int offset, int len, char *data, int *err) {
    (void)type;
    return read_block(block, offset, len, data, err);
}

/* authorize: 1 PIN, 0 FP */
short GetInfoADM(char *version, int *version_status, int *authorize, char *laser, int *st) {
    CARD(st);
    put(version, get("version"), -1);
    *version_status = atoi(get(ADM_AID ".state"));
    *authorize = by_pin();
    put(laser, get("laser"), -1);
    return ok(st);
}

/* cert_data: the laser number as hex text */
short GetInfo_ADM(int type, char *laser, int *applet_state, int *authorize, char *cert_data, int *err) {
    char hex[512] = "";
    (void)type;
    CARD(err);
    const char *l = get("laser");
    put(laser, l, -1);
    *applet_state = atoi(get(ADM_AID ".state"));
    *authorize = by_pin();
    for (int i = 0; l[i] && i < 255; i++) sprintf(hex + 2 * i, "%02X", (unsigned char)l[i]);
    put(cert_data, hex, -1);
    return ok(err);
}

/* info: the selected applet's AID; state: its state */
short GetInfo_Template(int type, char *info, int *state, char *laser, int *err) {
    (void)type;
    CARD(err);
    if (!*sel) return fail(err, 1024);
    put(info, sel, -1);
    *state = atoi(getf("%s.state", sel));
    put(laser, get("laser"), -1);
    return ok(err);
}

/* ---- PIN ---- */

/* checks what was typed against PIN2: a wrong PIN costs a try, the last one blocks it, a right one resets them */
static short check_pin(const char *typed, int *try_remain, int *st) {
    int left = tries();
    *try_remain = left;
    if (!by_pin()) return fail(st, 1005);
    if (left <= 0) return fail(st, 1002);
    if (!*typed) return fail(st, 1003);
    if (strcmp(typed, get("pin"))) {
        set_int("tries", --left);
        save();
        *try_remain = left;
        return fail(st, left > 0 ? 1001 : 1002);
    }
    set_int("tries", MAX_TRIES);
    save();
    *try_remain = MAX_TRIES;
    verified = 1;
    return ok(st);
}

static const char *pinbox(const char *id) { return getf("pinbox.%s", id); }

short VerifyPIN(int pin_id, int share_data, int *try_remain, int *st) {
    (void)pin_id; (void)share_data;
    CARD(st);
    return check_pin(get("typed_pin"), try_remain, st);
}

short Verify_PIN(int type, int pos, int share, int *try_remain, int *err) { (void)type; return VerifyPIN(pos, share, try_remain, err); }

short Verify_PIN_OBJ(int type, int pos, const char *pinbox_id, int share, int *try_remain, int *err) {
    (void)type; (void)pos; (void)share;
    CARD(err);
    if (!pinbox_id || !*pinbox_id) return fail(err, 1006);
    return check_pin(pinbox(pinbox_id), try_remain, err);
}

/* the current PIN is checked as in a verify, then both new ones must agree */
static short change_pin(const char *cur, const char *new1, const char *new2, int *try_remain, int *st) {
    short rc = check_pin(cur, try_remain, st);
    if (rc) return rc;
    if (!*new1 || !*new2) return fail(st, 1003);
    if (strcmp(new1, new2)) return fail(st, 1007);
    set("pin", new1);
    save();
    return ok(st);
}

short Change_PIN(int type, int pos, int *try_remain, int *err) {
    (void)type; (void)pos;
    CARD(err);
    return change_pin(get("typed_pin"), get("typed_new_pin"), get("typed_new_pin_again"), try_remain, err);
}

short Change_PIN_OBJ(int type, int pos, const char *current_id, const char *new1_id, const char *new2_id, int *try_remain, int *err) {
    (void)type; (void)pos;
    CARD(err);
    if (!current_id || !new1_id || !new2_id || !*current_id || !*new1_id || !*new2_id) return fail(err, 1006);
    return change_pin(pinbox(current_id), pinbox(new1_id), pinbox(new2_id), try_remain, err);
}

/* PIN <-> FP, only after a successful verification this session */
short Switch_Authorize(int type, int *err) {
    (void)type;
    CARD(err);
    if (!verified) return fail(err, 1023);
    set("authorize", by_pin() ? "FP" : "PIN");
    save();
    return ok(err);
}

/* ---- match cryptograms and the SAM ---- */

static int hexval(char c) { return isdigit((unsigned char)c) ? c - '0' : isxdigit((unsigned char)c) ? toupper((unsigned char)c) - 'A' + 10 : c & 15; }

/* out = the first n hex digits of in, each XORed with the card's key (cycled); returns n */
static int cipher(const char *in, int n, char *out) {
    const char *k = get("key");
    size_t kl = strlen(k), ol = out ? strlen(out) : 0;
    if (n < 0 || !in) n = 0;
    if ((size_t)n > strlen(in ? in : "")) n = (int)strlen(in);
    for (size_t i = 0; i < ol; i++)
        out[i] = (int)i < n ? "0123456789ABCDEF"[(hexval(in[i]) ^ (kl ? hexval(k[i % kl]) : 0)) & 15] : ' ';
    return n;
}

/* match 1 when this session verified the holder, else 0 */
short GetMatchStatus(int req_type, int req_mode, char *in, int in_size, char *out, int *out_size, int *match, int *st) {
    (void)req_type; (void)req_mode;
    CARD(st);
    *out_size = cipher(in, in_size, out);
    *match = verified;
    return ok(st);
}

/* ret_code 1 when this session's fingerprint verification matched, else 0 */
short GetMatch_Status(int type, int fp_index, int status, char *context, int *context_len, char *output, int *output_len, int *ret_code, int *err) {
    (void)type; (void)fp_index; (void)status;
    CARD(err);
    *output_len = cipher(context, *context_len, output);
    *ret_code = fp_verified;
    return ok(err);
}

/* the SAM's request: key id (2 digits), cryptogram length (4 digits), cryptogram, checksum (2 hex digits) */
short EnvelopeGMSx(int key_id, char *cryptogram, int len, char *request, int *request_len, int *st) {
    const char *c = cryptogram ? cryptogram : "";
    if (len < 0 || (size_t)len > strlen(c)) len = (int)strlen(c);
    unsigned sum = (unsigned)key_id + (unsigned)len;
    for (int i = 0; i < len; i++) sum += (unsigned char)c[i];
    char *r = malloc((size_t)len + 32);
    int n = sprintf(r, "%02d%04d%.*s%02X", key_id, len, len, c, sum & 0xFF);
    put(request, r, n);
    *request_len = n;
    free(r);
    return ok(st);
}

/* ---- fingerprint sensor (match on card) ---- */

/* what lies on the sensor: what the person lays there when asked for the next finger still to match */
static const char *finger(void) { return getf("finger.%d", (fp_req & ~fp_got & 1) ? 0 : 1); }

/* the sensor image: blank (white) without a finger, else dark ridges drawn from the finger's text */
static int pixel(const char *f, int x, int y) {
    size_t n = strlen(f);
    return !n ? 255 : (f[(size_t)(x / 4 + y / 4) % n] & 1) ? 60 : 140;
}

static int quality(const char *f) { return *f != 0; }

static int remain_ms(void) {
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    long ms = FP_WINDOW_MS - ((now.tv_sec - moc_start.tv_sec) * 1000 + (now.tv_nsec - moc_start.tv_nsec) / 1000000);
    return ms < 0 ? 0 : (int)ms;
}

short MOC_Init(int *err) {
    CARD(err);
    fp_req = 1;
    fp_got = has_snap = 0;
    clock_gettime(CLOCK_MONOTONIC, &moc_start);
    return ok(err);
}

/* primary_option: 0 first finger, 1 second, 2 both */
short SetRequired_FP(int type, int primary_option, int x_option, int *err) {
    (void)type; (void)x_option;
    CARD(err);
    if (by_pin()) return fail(err, 1004);
    fp_req = primary_option == 2 ? 3 : primary_option == 1 ? 2 : 1;
    fp_got = 0;
    return ok(err);
}

short MOC_SnapImage(int fp_index, int *err) {
    CARD(err);
    const char *f = getf("finger.%d", fp_index);
    if (!*f) { *err = PB_NO_FINGER; return -6; }
    snprintf(snapped, sizeof snapped, "%s", f);
    has_snap = 1;
    return ok(err);
}

/* result 1 when the snapped finger is the card's finger fp_index+1, -1 when not */
short MOC_VerifyFP(int fp_index, int *result, int *err) {
    CARD(err);
    if (by_pin()) return fail(err, 1004);
    if (!has_snap) { *err = PB_NO_FINGER; return -6; }
    has_snap = 0;
    *result = strcmp(snapped, getf("fp%d", fp_index + 1)) ? -1 : 1;
    if (*result == 1) {
        fp_got |= 1 << fp_index;
        if ((fp_got & fp_req) == fp_req) fp_verified = verified = 1;
    }
    return ok(err);
}

/* quality 1 when a finger lies on the sensor; status 0 captured, 1 waiting; ret_code the image's dark share in % */
short MOC_GetCapturedInfo(int *quality_, int *remain, int *status, int *ret_code, int *err) {
    CARD(err);
    const char *f = finger();
    int dark = 0;
    for (int y = 0; y < FP_H; y++)
        for (int x = 0; x < FP_W; x++) dark += pixel(f, x, y) < 128;
    *quality_ = quality(f);
    *remain = remain_ms();
    *status = !quality(f);
    *ret_code = dark * 100 / (FP_W * FP_H);
    return ok(err);
}

static void le32(unsigned char *p, unsigned v) { for (int i = 0; i < 4; i++) p[i] = (unsigned char)(v >> (8 * i)); }

/* writes the sensor's current image to file as a 24-bit BMP */
short MOC_ShowImageFile(const char *file, int *quality_, int *remain, int *err) {
    CARD(err);
    const char *f = finger();
    unsigned char h[54] = {'B', 'M'};
    int row = (FP_W * 3 + 3) & ~3;
    le32(h + 2, 54 + row * FP_H);
    le32(h + 10, 54);
    le32(h + 14, 40);
    le32(h + 18, FP_W);
    le32(h + 22, FP_H);
    h[26] = 1;
    h[28] = 24;
    le32(h + 34, row * FP_H);
    le32(h + 38, FP_DPI * 10000 / 254);
    le32(h + 42, FP_DPI * 10000 / 254);
    FILE *o = file ? fopen(file, "wb") : NULL;
    if (!o) return fail(err, 1202);
    fwrite(h, 1, sizeof h, o);
    for (int y = FP_H - 1; y >= 0; y--) {
        for (int x = 0; x < FP_W; x++)
            for (int c = 0; c < 3; c++) fputc(pixel(f, x, y), o);
        for (int p = FP_W * 3; p < row; p++) fputc(0, o);
    }
    fclose(o);
    *quality_ = quality(f);
    *remain = remain_ms();
    return ok(err);
}

/* in the order SELLEZOOffline's FPImageInfo event reports them; image_size: bytes of the 8-bit image */
short MOC_GetImageInfo(int *width_px, int *height_px, int *dpi, int *image_size, int *err) {
    *width_px = FP_W;
    *height_px = FP_H;
    *dpi = FP_DPI;
    *image_size = FP_W * FP_H;
    return ok(err);
}
