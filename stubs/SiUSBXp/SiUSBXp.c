/*
 * Stand-in for the USBXpress adapter DLL (SiUSBXp.dll) and for a simulated
 * chain of zone controllers behind it, for running the program here without
 * the hardware. Mono loads it for SiUSBXp.dll when it lies beside the program
 * as libSiUSBXp.so.
 *
 * Each request frame written is answered at once with one reply frame, which
 * the program reads back through SI_CheckRXQueue and SI_Read.
 * GENESIS_CHAIN gives the number of controllers: default 3, at most 800,
 * 0 = no adapter, checked again at each device count so that a running
 * program can lose or find its adapter. Position 0 is the discharge end,
 * addresses start at 2049, and the adapter is attached to the controller at
 * position N/2. Every controller is a tracking one, but those whose positions
 * GENESIS_STANDARD lists (comma-separated, read at each SI_Open) are standard
 * ones: a standard model number and hardware revision, the enhanced status bit
 * clear, and a parameter block of one logic rule.
 *
 * Build: gcc -shared -fPIC -O2 -o libSiUSBXp.so SiUSBXp.c
 */
#include <stdlib.h>
#include <string.h>

typedef unsigned char u8;
#define MAXN 800

/* Each reply is kept whole, echo included, so indexes match the program's:
   WhoIs, status, parameter block, diagnostics, configuration, tracking
   parameters. */
static struct ctl { u8 who[16], st[6], par[53], dia[41], cfg[18], trk[64]; } c[MAXN];
static int n = -1, loc, txn, esc, rxn, rxp, pstate, pendn; /* pstate: 0 idle, 1 waiting, 2 done */
static u8 tx[1024], rx[1024], pend[80];

static const u8 who0[16] = {0x10,0,0xFC,0x7E,0,0,5,2,0xC9,0xCA,0x5B,7,0x4C,0xDF,0x5D,0};
static const u8 dia0[41] = {0x20,2,0x26, 0x20,0xCB,0,0, 0x98,0x21,0,0, 0xCC,0x10,0,0,
	0x66,8,0,0, 0x98,0x21,0,0, 0x40,0xE2,1,0, 3,0, 1,0, 2,0, 0,0, 1,0, 5,0, 2,0};
/* link status and run diagnostic, read by the zone status monitor */
static const u8 lnk0[5] = {0x12,0,0,0,0xA0}, run0[8] = {0x13,0,0,0,175,175,100,44};
/* 21 03..21 13 field writes: config byte, shift, mask (0 = copy the bytes) */
static const u8 fld[17][3] = {{8,1,7},{8,0,1},{9,0,0},{8,4,1},{8,5,1},{8,6,1},{8,7,1},
	{7,4,3},{5,0,0},{7,6,1},{0},{0},{13,0,0},{17,3,1},{17,0,7},{17,5,1},{17,6,1}};

static void setaddr(int j, int a) { c[j].cfg[3] = a; c[j].cfg[4] = a >> 8; }

static void init(void)
{
	const char *e = getenv("GENESIS_CHAIN");
	if (n > 0) return;
	n = e && *e ? atoi(e) : 3;
	n = n < 0 ? 0 : n > MAXN ? MAXN : n;
	loc = n / 2;
	for (int j = 0; j < n; j++) {
		struct ctl *p = &c[j];
		memcpy(p->dia, dia0, 41);
		memcpy(p->st, (u8[]){0x11,0,0,0,4 | (j == 0) << 1 | (j == n - 1),175}, 6);
		memcpy(p->par, (u8[]){0x20,1,0x32,1,0x70,30}, 6);
		memcpy(p->cfg, (u8[]){0x20,3,0x0F}, 3);
		memcpy(p->trk, (u8[]){0x20,6,0x3D,36,25}, 5);
		setaddr(j, 2049 + j);
	}
}

/* Makes the controllers listed in GENESIS_STANDARD standard, the others tracking. */
static void kinds(void)
{
	const char *e = getenv("GENESIS_STANDARD");
	char *end;
	for (int j = 0; j < n; j++) {
		memcpy(c[j].who, who0, 16);
		c[j].st[4] |= 4;
		c[j].par[2] = 0x32;
	}
	while (e && *e) {
		int j = strtol(e, &end, 10);
		if (end == e) break;
		if (j >= 0 && j < n) {
			c[j].who[2] = 0xF8;	/* model 032.504: not tracking */
			c[j].who[8] = 0x65;	/* hardware revision 12-34561 REV 01: not enhanced */
			c[j].st[4] &= ~4;
			c[j].par[2] = 0x11;
		}
		e = *end ? end + 1 : end;
	}
}

/* dir: 1 = upstream (higher positions), 2 = downstream */
static int side(int i, int j, int dir) { return j != i && dir & (j > i ? 1 : 2); }

static void cpy(u8 *d, const u8 *q, int len, int max)
{
	len -= 3;
	memcpy(d + 3, q + 3, len < 0 ? 0 : len > max ? max : len);
}

static void clear(struct ctl *p) { memset(p->dia + 7, 0, 16); memset(p->dia + 27, 0, 14); }

/* Runs request q on controller i; the reply goes to r, its length is returned. */
static int run(int i, const u8 *q, int len, u8 *r)
{
	struct ctl *p = &c[i];
	const u8 *s = 0;
	int m = 2, x = q[1], j;
	r[0] = q[0]; r[1] = x;
	switch (q[0] << 8 | x) {
	case 0x1000: s = p->who; m = 16; break;
	case 0x1100: s = p->st; m = 6; break;
	case 0x1200: s = lnk0; m = 5; break;
	case 0x1300: s = run0; m = 8; break;
	case 0x2001: s = p->par; m = p->par[2] == 0x32 ? 53 : 20; break;
	case 0x2002: s = p->dia; m = 41; break;
	case 0x2003: s = p->cfg; m = 18; break;
	case 0x2006: s = p->trk; m = 64; break;
	case 0x2101: cpy(p->par, q, len, 50); break;
	case 0x210E: cpy(p->trk, q, len, 61); break;
	case 0x2202: case 0x2203: case 0x2204: case 0x220A: case 0x220B: case 0x220C:
		for (j = 0; j < n; j++)
			if (side(i, j, x < 5 ? x - 1 : x - 9) && !(c[j].cfg[8] & 1)) {
				if (x < 5) memcpy(c[j].par + 3, p->par + 3, 50);
				else memcpy(c[j].trk, p->trk, 64);
			}
		break;
	case 0x2205: clear(p); break;
	case 0x2206:
		j = i ? i - 1 : i + 1;
		if (j < n) memcpy(p->par + 3, c[j].par + 3, 50);
		break;
	case 0x2207: case 0x2208: case 0x2209:
		for (j = 0; j < n; j++)
			if (side(i, j, x - 6) || (j == i && x == 9)) clear(&c[j]);
		break;
	case 0x2601: case 0x2602:
		if (len < 5) goto bad;
		for (j = i, m = q[3] | q[4] << 8; j >= 0 && j < n; j += x == 1 ? 1 : -1, m += x == 1 ? 1 : -1)
			setaddr(j, m);
		m = 2;
		break;
	default:
		if (q[0] == 0x21 && x >= 3 && x <= 0x13 && fld[x - 3][0] && len >= 4) {
			const u8 *f = fld[x - 3];
			if (f[2]) {
				p->cfg[*f] = (p->cfg[*f] & ~(f[2] << f[1])) | (q[3] & f[2]) << f[1];
			} else {
				int k = q[2] < len - 3 ? q[2] : len - 3;
				memcpy(p->cfg + *f, q + 3, k < 18 - *f ? k : 18 - *f);
			}
			break;
		}
	bad:
		r[1] = 0xFF;
	}
	if (s) memcpy(r, s, m);
	return m;
}

static void put(u8 b) { if (rxn < (int)sizeof rx) rx[rxn++] = b; }
static void putx(u8 b) { if (b == 4 || b == 5 || b == 15) put(5); put(b); }

static void reply(const u8 *r, int m)
{
	int s = 0;
	put(15); put(15);
	for (int k = 0; k < m; k++) { putx(r[k]); s += r[k]; }
	putx(-s & 255);
	put(4);
}

/* tx holds one frame ending in an unescaped 04. */
static void handle(void)
{
	u8 q[sizeof tx], r[80];
	int m = 0, s = 0, k, len, a;
	if (txn < 5 || tx[0] != 15 || tx[1] != 15) goto bad;
	for (k = 2; k < txn - 1; k++) {
		if (tx[k] == 5) k++;
		s += q[m++] = tx[k];
	}
	if (m < 3 || s & 255) goto bad;
	len = m - 1;
	if (q[0] != 0x23) {
		m = run(loc, q, len, r);
	} else {
		r[0] = 0x23; r[1] = q[1]; m = 2;
		if (q[1] == 1 && len >= 7) {
			a = q[3] | q[4] << 8;
			pstate = 1;
			for (k = 0; k < n; k++)
				if ((c[k].cfg[3] | c[k].cfg[4] << 8) == a) {
					pendn = run(k, q + 5, len - 5, pend);
					pstate = 2;
					break;
				}
		} else if (q[1] == 2) {
			r[1] = pstate == 2 ? 0 : pstate ? 0xE0 : 0xE1;
			if (pstate == 2) {
				r[2] = pendn;
				memcpy(r + 3, pend, pendn);
				m = 3 + pendn;
				pstate = 0;
			}
		} else if (q[1] == 3) {
			pstate = 0;
		} else {
			r[1] = 0xFF;
		}
	}
	reply(r, m);
	return;
bad:
	reply((u8[]){0xFF, 0xFF}, 2);
}

int SI_GetNumDevices(int *num)
{
	const char *e = getenv("GENESIS_CHAIN");
	init();
	*num = n > 0 && !(e && !strcmp(e, "0"));
	return *num ? 0 : 0xFF;
}

int SI_Open(int dev, void **h)
{
	init();
	if (!n || dev) return 0xFF;
	kinds();
	*h = c;
	return 0;
}

int SI_Close(void *h) { return 0; }

int SI_Read(void *h, u8 *buf, int want, int *got, void *ov)
{
	int k = rxn - rxp;
	if (k > want) k = want;
	if (k < 0) k = 0;
	memcpy(buf, rx + rxp, k);
	rxp += k;
	if (rxp == rxn) rxp = rxn = 0;
	*got = k;
	return 0;
}

int SI_Write(void *h, u8 *buf, int cnt, int *done, void *ov)
{
	init();
	*done = 0;
	if (!n) return 0xFF;
	for (int k = 0; k < cnt; k++) {
		u8 b = buf[k];
		if (txn < (int)sizeof tx) tx[txn++] = b;
		if (esc) esc = 0;
		else if (b == 5) esc = 1;
		else if (b == 4) { handle(); txn = 0; }
	}
	*done = cnt;
	return 0;
}

int SI_FlushBuffers(void *h, u8 ftx, u8 frx)
{
	if (ftx) txn = esc = 0;
	if (frx) rxn = rxp = 0;
	return 0;
}

int SI_SetTimeouts(int rd, int wr) { return 0; }

int SI_CheckRXQueue(void *h, int *num, int *status)
{
	*num = rxn - rxp;
	*status = 0;
	return 0;
}

int SI_SetBaudRate(void *h, int baud) { return 0; }
