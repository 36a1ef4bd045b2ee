/* Stand-in for the card reader's SLE4442 library, sle4442.dll, under Mono on Linux (built as
 * libsle4442.so, which Mono loads for Lib "sle4442.dll"). It holds only the functions that 003's APIs
 * class declares, with the signatures of its Declare statements; each returns 0 on success. The
 * card is the card image file that the environment variable SMARTCARD_IMAGE names (see winscard.c),
 * 264 bytes: main memory (256 bytes), protection memory (4 bytes, bit n of byte k clear = main memory
 * byte k*8+n protected) and security memory (error counter, then the 3-byte PSC). Every call reads
 * the file, and a write writes it back. As on the chip: comparing the PSC first takes one try off the
 * error counter (bits 0-2; none left = locked), a match gives the tries back; until a match on this
 * card handle the PSC reads as zeros and nothing can be written; protected bytes keep their value;
 * protection bits can only be cleared. Any nonzero handle counts as the card in the reader. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define MAIN_SIZE 256
#define PROTECTION_SIZE 4
#define SECURITY_SIZE 4
#define OK 0
#define NO_CARD 1
#define WRONG_PSC 2
#define NOT_VERIFIED 3
#define BAD_ADDRESS 4

struct card {
    unsigned char main[MAIN_SIZE];
    unsigned char protection[PROTECTION_SIZE];
    unsigned char security[SECURITY_SIZE];
};

static int32_t verified_card;

static int load(int32_t handle, struct card *card)
{
    const char *path = getenv("SMARTCARD_IMAGE");
    FILE *f;
    size_t n;
    if (handle == 0 || !path || !(f = fopen(path, "rb"))) return NO_CARD;
    n = fread(card, 1, sizeof *card, f);
    fclose(f);
    return n == sizeof *card ? OK : NO_CARD;
}

static int save(const struct card *card)
{
    FILE *f = fopen(getenv("SMARTCARD_IMAGE"), "r+b");
    size_t n;
    if (!f) return NO_CARD;
    n = fwrite(card, 1, sizeof *card, f);
    return fclose(f) == 0 && n == sizeof *card ? OK : NO_CARD;
}

/* Loads the card for a write of length bytes at address in a memory of size bytes. */
static int load_for_write(int32_t handle, struct card *card, int32_t address, int32_t length, int32_t size)
{
    if (load(handle, card)) return NO_CARD;
    if (handle != verified_card) return NOT_VERIFIED;
    return address < 0 || length < 0 || address + length > size ? BAD_ADDRESS : OK;
}

int32_t SC_SLE4442_Read_Main_Memory(int32_t handle, unsigned char *data, int32_t address, int32_t length)
{
    struct card card;
    if (load(handle, &card)) return NO_CARD;
    if (address < 0 || length < 0 || address + length > MAIN_SIZE) return BAD_ADDRESS;
    memcpy(data, card.main + address, length);
    return OK;
}

int32_t SC_SLE4442_Read_Protection_Memory(int32_t handle, unsigned char *data)
{
    struct card card;
    if (load(handle, &card)) return NO_CARD;
    memcpy(data, card.protection, PROTECTION_SIZE);
    return OK;
}

int32_t SC_SLE4442_Read_Security_Memory(int32_t handle, unsigned char *data)
{
    struct card card;
    if (load(handle, &card)) return NO_CARD;
    if (handle != verified_card) memset(card.security + 1, 0, SECURITY_SIZE - 1);
    memcpy(data, card.security, SECURITY_SIZE);
    return OK;
}

int32_t SC_SLE4442_Update_Main_Memory(int32_t handle, const unsigned char *data, int32_t address, int32_t length)
{
    struct card card;
    int32_t i, rv = load_for_write(handle, &card, address, length, MAIN_SIZE);
    if (rv) return rv;
    for (i = address; i < address + length; i++)
        if (i >= PROTECTION_SIZE * 8 || card.protection[i / 8] & (1 << i % 8))
            card.main[i] = data[i - address];
    return save(&card);
}

int32_t SC_SLE4442_Write_Protection_Memory(int32_t handle, const unsigned char *data, int32_t address, int32_t length)
{
    struct card card;
    int32_t i, rv = load_for_write(handle, &card, address, length, PROTECTION_SIZE);
    if (rv) return rv;
    for (i = address; i < address + length; i++)
        card.protection[i] &= data[i - address];
    return save(&card);
}

int32_t SC_SLE4442_Update_Security_Memory(int32_t handle, const unsigned char *data, int32_t address, int32_t length)
{
    struct card card;
    int32_t rv = load_for_write(handle, &card, address, length, SECURITY_SIZE);
    if (rv) return rv;
    memcpy(card.security + address, data, length);
    return save(&card);
}

int32_t SC_SLE4442_Compare_Verification_Data(int32_t handle, unsigned char psc1, unsigned char psc2, unsigned char psc3)
{
    struct card card;
    unsigned char tries;
    if (load(handle, &card)) return NO_CARD;
    tries = card.security[0] & 7;
    if (verified_card == handle) verified_card = 0;
    if (tries == 0) return WRONG_PSC;
    card.security[0] = tries & (tries - 1);
    if (save(&card)) return NO_CARD;
    if (card.security[1] != psc1 || card.security[2] != psc2 || card.security[3] != psc3) return WRONG_PSC;
    card.security[0] = 7;
    verified_card = handle;
    return save(&card);
}
