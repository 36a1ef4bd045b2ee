/* Stand-in for Windows' winscard.dll (the smart-card service) under Mono on Linux (built as
 * libwinscard.so, which Mono loads for Lib "winscard.dll"). It holds only the functions that 003's
 * APIs class declares, with the signatures of its Declare statements (handles are Integer, i.e.
 * int32; ANSI strings arrive as UTF-8). There is one reader, whose card is a card image file: the
 * environment variable SMARTCARD_IMAGE names it (layout in sle4442.c). With the variable unset there
 * is no reader; with the variable set and no such file the reader is empty. Each call then answers
 * as Windows does with no reader or no card. */
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define SCARD_S_SUCCESS 0
#define SCARD_E_INVALID_HANDLE ((int32_t)0x80100003)
#define SCARD_E_INSUFFICIENT_BUFFER ((int32_t)0x80100008)
#define SCARD_E_UNKNOWN_READER ((int32_t)0x80100009)
#define SCARD_E_NO_READERS_AVAILABLE ((int32_t)0x8010002E)
#define SCARD_W_REMOVED_CARD ((int32_t)0x80100069)
#define SCARD_SPECIFIC 6
#define SCARD_PROTOCOL_T0 1

static const char READER[] = "Card image reader 0";
static const unsigned char ATR[] = {0xA2, 0x13, 0x10, 0x91};   /* an SLE4442's answer to reset */
static int32_t next_handle = 0x100;
static int32_t connected_card;

static const char *card_image(void)
{
    const char *path = getenv("SMARTCARD_IMAGE");
    return path && *path ? path : NULL;
}

static int card_present(void)
{
    return access(card_image(), R_OK | W_OK) == 0;
}

int32_t SCardEstablishContext(int32_t scope, int32_t reserved1, int32_t reserved2, int32_t *context)
{
    *context = next_handle++;
    return SCARD_S_SUCCESS;
}

int32_t SCardReleaseContext(int32_t context)
{
    return SCARD_S_SUCCESS;
}

/* The reader names, each ended by a zero, the list ended by one more zero. Without a buffer only
 * the length is given. */
int32_t SCardListReadersA(int32_t context, const char *groups, char *readers, int32_t *length)
{
    int32_t needed = sizeof READER + 1;
    if (!card_image()) return SCARD_E_NO_READERS_AVAILABLE;
    if (readers) {
        if (*length < needed) return SCARD_E_INSUFFICIENT_BUFFER;
        memcpy(readers, READER, sizeof READER);
        readers[needed - 1] = 0;
    }
    *length = needed;
    return SCARD_S_SUCCESS;
}

int32_t SCardConnectA(int32_t context, const char *reader, int32_t share, int32_t protocols, int32_t *card, int32_t *protocol)
{
    if (!card_image() || strcmp(reader, READER) != 0) return SCARD_E_UNKNOWN_READER;
    if (!card_present()) return SCARD_W_REMOVED_CARD;
    connected_card = *card = next_handle++;
    *protocol = SCARD_PROTOCOL_T0;
    return SCARD_S_SUCCESS;
}

int32_t SCardDisconnect(int32_t card, int32_t disposition)
{
    if (card == 0 || card != connected_card) return SCARD_E_INVALID_HANDLE;
    connected_card = 0;
    return SCARD_S_SUCCESS;
}

/* A card taken out makes its handle useless: the card must be connected again. */
int32_t SCardStatusA(int32_t card, char *reader, int32_t *reader_length, int32_t *state, int32_t *protocol, unsigned char *atr, int32_t *atr_length)
{
    if (card == 0 || card != connected_card) return SCARD_E_INVALID_HANDLE;
    if (!card_image() || !card_present()) {
        connected_card = 0;
        return SCARD_W_REMOVED_CARD;
    }
    if (reader) {
        if (*reader_length < (int32_t)sizeof READER + 1) return SCARD_E_INSUFFICIENT_BUFFER;
        memcpy(reader, READER, sizeof READER);
        reader[sizeof READER] = 0;
    }
    *reader_length = sizeof READER + 1;
    if (*atr_length < (int32_t)sizeof ATR) return SCARD_E_INSUFFICIENT_BUFFER;
    memcpy(atr, ATR, sizeof ATR);
    *atr_length = sizeof ATR;
    *state = SCARD_SPECIFIC;
    *protocol = SCARD_PROTOCOL_T0;
    return SCARD_S_SUCCESS;
}
