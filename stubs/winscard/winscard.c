/* Stand-in for winscard.dll for GamePOS: one reader; a card is on the reader while a file holds its UID in hex.
   The file is $WINSCARD_CARD_FILE, default /tmp/gamepos-card (tap: echo 04A1B2C3 > /tmp/gamepos-card; remove: rm it).
   Build beside GamePOS.exe: gcc -shared -fPIC -o libwinscard.so winscard.c */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define SCARD_E_INVALID_HANDLE ((int32_t)0x80100003)
#define SCARD_E_INSUFFICIENT_BUFFER ((int32_t)0x80100008)
#define SCARD_E_UNKNOWN_READER ((int32_t)0x80100009)
#define SCARD_E_NO_SMARTCARD ((int32_t)0x8010000C)
#define SCARD_W_REMOVED_CARD ((int32_t)0x80100069)
#define SCARD_PROTOCOL_T1 2

typedef struct { uint32_t dwProtocol; uint32_t cbPciLength; } SCARD_IO_REQUEST;

static const char reader[] = "GamePOS Virtual Reader 0";
static uint8_t card[32];
static int cardlen; /* UID length of the connected card, 0 when not connected */

/* The UID in the card file, as bytes; returns the length, 0 for no card (no file, empty or bad hex). */
static int read_uid(uint8_t *uid) {
    const char *path = getenv("WINSCARD_CARD_FILE");
    FILE *f = fopen(path && *path ? path : "/tmp/gamepos-card", "r");
    int n = 0, odd = 0, c;
    if (!f) return 0;
    while ((c = fgetc(f)) != EOF) {
        if (isspace(c)) continue;
        if (!isxdigit(c) || n == (int)sizeof card) { n = 0; break; }
        int v = isdigit(c) ? c - '0' : tolower(c) - 'a' + 10;
        if (!odd) uid[n] = v << 4; else uid[n++] |= v;
        odd = !odd;
    }
    fclose(f);
    return odd ? 0 : n;
}

int32_t SCardEstablishContext(uint32_t dwScope, const void *r1, const void *r2, uintptr_t *phContext) {
    *phContext = 1;
    return 0;
}

int32_t SCardReleaseContext(uintptr_t hContext) { return 0; }

int32_t SCardListReadersA(uintptr_t hContext, const char *mszGroups, char *mszReaders, uint32_t *pcchReaders) {
    uint32_t need = sizeof reader + 1; /* name, its NUL and the closing NUL */
    if (mszReaders && *pcchReaders < need) { *pcchReaders = need; return SCARD_E_INSUFFICIENT_BUFFER; }
    *pcchReaders = need;
    if (mszReaders) { memcpy(mszReaders, reader, sizeof reader); mszReaders[need - 1] = 0; }
    return 0;
}

int32_t SCardConnectA(uintptr_t hContext, const char *szReader, uint32_t dwShareMode, uint32_t dwPreferredProtocols,
                      uintptr_t *phCard, uint32_t *pdwActiveProtocol) {
    if (!szReader || strcmp(szReader, reader)) return SCARD_E_UNKNOWN_READER;
    if (!(cardlen = read_uid(card))) return SCARD_E_NO_SMARTCARD;
    *phCard = 1;
    *pdwActiveProtocol = SCARD_PROTOCOL_T1;
    return 0;
}

int32_t SCardDisconnect(uintptr_t hCard, uint32_t dwDisposition) {
    cardlen = 0;
    return 0;
}

int32_t SCardTransmit(uintptr_t hCard, const SCARD_IO_REQUEST *pioSendPci, const uint8_t *pbSendBuffer, uint32_t cbSendLength,
                      SCARD_IO_REQUEST *pioRecvPci, uint8_t *pbRecvBuffer, uint32_t *pcbRecvLength) {
    uint8_t uid[sizeof card];
    int n;
    if (!cardlen) return SCARD_E_INVALID_HANDLE;
    /* The same card must still be on the reader. */
    if ((n = read_uid(uid)) != cardlen || memcmp(uid, card, n)) return SCARD_W_REMOVED_CARD;
    if (!(cbSendLength >= 4 && !memcmp(pbSendBuffer, "\xFF\xCA\x00\x00", 4))) n = 0; /* only GET UID: else 6A 81 */
    if (*pcbRecvLength < (uint32_t)n + 2) return SCARD_E_INSUFFICIENT_BUFFER;
    memcpy(pbRecvBuffer, uid, n);
    pbRecvBuffer[n] = n ? 0x90 : 0x6A;
    pbRecvBuffer[n + 1] = n ? 0x00 : 0x81;
    *pcbRecvLength = n + 2;
    return 0;
}
