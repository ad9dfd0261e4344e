/*
 * Stand-in for CaltetixPjCtlIf.dll, the projector control library (a device; not rebuilt), for
 * running off Windows. It exports the eleven functions that CaltetixPjCtlIf.vb binds, working on
 * one simulated projector whose starting state comes from the environment when the library is
 * loaded (README):
 *   PJSIM_FOUND    how many projectors DdcCiGetList finds (all are this one)   default 1
 *   PJSIM_INUSE    1: another program holds it, PJCommDevOpen refuses          default 0
 *   PJSIM_TYPE, PJSIM_SUBID, PJSIM_VERSION: its type, as PJAnyCommand answers   default 0x21 0x01 0x03
 *   PJSIM_POWER    off, on or cooling                                          default off
 *   PJSIM_WARMUP   seconds that warming up, and cooling down, take             default 5
 *   PJSIM_INPUTS   its inputs, numbered 1 to this                              default 4
 *   PJSIM_INPUT    the input selected                                          default 2
 *   PJSIM_PICMUTE  1: picture mute on                                          default 0
 *   PJSIM_ERROR    its error status; non-zero keeps it from turning on         default 0
 *   PJSIM_COMMERR  non-zero: opening it fails with -1, this as the last error   default 0
 * The computer's side is read at every call, as it changes while the wizard runs:
 *   PJSIM_SIGNAL   the input that carries the computer's signal (0: none)      default 1
 * The answers follow from that state and the calls: power on warms up, then runs; the input
 * changes when it is set to one the projector has; the signal shows while it runs on the input
 * that carries it. Returns: 0 or a device id on success, negative on failure, with the reason from
 * PJCommDevGetLastError (Windows error codes).
 */
#include <stdlib.h>
#include <string.h>
#include <time.h>

#define DEVICE_ID 1
#define ERR_FAILED -1
#define ERR_NO_DEVICE -2
#define ERR_IN_USE -3

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_SHARING_VIOLATION 32

enum { STANDBY, WARMING, RUNNING, COOLING }; /* as PJGetRunningStatus answers */

static struct {
    int found, in_use, type, subid, version, warmup, inputs, input, picmute, error, commerr;
    int power, last_error;
    time_t since; /* when warming up or cooling down began */
} pj;

static int env(const char *name, int def)
{
    const char *v = getenv(name);

    return v && *v ? (int)strtol(v, NULL, 0) : def;
}

__attribute__((constructor)) static void load(void)
{
    const char *power = getenv("PJSIM_POWER");

    pj.found = env("PJSIM_FOUND", 1);
    pj.in_use = env("PJSIM_INUSE", 0);
    pj.type = env("PJSIM_TYPE", 0x21);
    pj.subid = env("PJSIM_SUBID", 0x01);
    pj.version = env("PJSIM_VERSION", 0x03);
    pj.warmup = env("PJSIM_WARMUP", 5);
    pj.inputs = env("PJSIM_INPUTS", 4);
    pj.input = env("PJSIM_INPUT", 2);
    pj.picmute = env("PJSIM_PICMUTE", 0);
    pj.error = env("PJSIM_ERROR", 0);
    pj.commerr = env("PJSIM_COMMERR", 0);
    pj.power = !power ? STANDBY : !strcmp(power, "on") ? RUNNING : !strcmp(power, "cooling") ? COOLING : STANDBY;
    pj.since = time(NULL);
}

static int fail(int ret, int error)
{
    pj.last_error = error;
    return ret;
}

/* Brings warming up and cooling down to their end in time, before the power is read or set. The
 * functions take the device id that PJCommDevOpen gave the program. */
static void advance(void)
{
    if ((pj.power == WARMING || pj.power == COOLING) && time(NULL) - pj.since >= pj.warmup)
        pj.power = pj.power == WARMING ? RUNNING : STANDBY;
}

int DdcCiGetList(int *FoundNum)
{
    *FoundNum = pj.found;
    return 0;
}

/* Device: DDC/CI (0, the only one the program opens); Name: the opening program's name; NumStr:
 * the projector's number, 1 to the number found, as text. The program closes the device before it
 * opens it again. */
int PJCommDevOpen(int Device, const char *Name, const char *NumStr, int Blocking)
{
    int num = atoi(NumStr);

    (void)Device;
    (void)Name;
    (void)Blocking;
    if (num < 1 || num > pj.found)
        return fail(ERR_NO_DEVICE, ERROR_FILE_NOT_FOUND);
    if (pj.in_use)
        return fail(ERR_IN_USE, ERROR_SHARING_VIOLATION);
    if (pj.commerr)
        return fail(ERR_FAILED, pj.commerr);
    return DEVICE_ID;
}

int PJCommDevClose(int DevId)
{
    (void)DevId;
    return 0;
}

int PJCommDevGetLastError(int DevId)
{
    (void)DevId;
    return pj.last_error;
}

/* StsPower 1: running; StsSignal 1: the computer's signal on the input selected. */
int PJGetStatus(int DevId, int *StsPower, int *StsSignal, int *StsPicmute, int *StsSndMute, int *StsOsdMute)
{
    (void)DevId;
    advance();
    *StsPower = pj.power == RUNNING;
    *StsSignal = pj.power == RUNNING && pj.input == env("PJSIM_SIGNAL", 1);
    *StsPicmute = pj.picmute;
    *StsSndMute = 0;
    *StsOsdMute = 0;
    return 0;
}

/* Status 1 (the program turns it on only) starts it from standby, not while it cools down or has
 * an error. */
int PJSetPower(int DevId, int Status)
{
    (void)Status;
    (void)DevId;
    advance();
    if (pj.power == STANDBY && !pj.error) {
        pj.power = WARMING;
        pj.since = time(NULL);
    }
    return 0;
}

/* An input that the projector lacks is taken and ignored. */
int PJSetInput(int DevId, int Signal)
{
    (void)DevId;
    if (Signal >= 1 && Signal <= pj.inputs)
        pj.input = Signal;
    return 0;
}

int PJGetRunningStatus(int DevId, int *StsRunning, int *StsInput, int *StsConnect, int *StsExtMode)
{
    (void)DevId;
    advance();
    *StsRunning = pj.power;
    *StsInput = pj.input;
    *StsConnect = 1;
    *StsExtMode = 0;
    return 0;
}

/* Answers "GETTYPE", the one command the program sends: three bytes, the type id, sub id and
 * version. */
int PJAnyCommand(int DevId, const unsigned char *cmd, int CmdLen, unsigned char *RecvData, int *RecvLen)
{
    (void)cmd;
    (void)CmdLen;
    (void)DevId;
    RecvData[0] = (unsigned char)pj.type;
    RecvData[1] = (unsigned char)pj.subid;
    RecvData[2] = (unsigned char)pj.version;
    *RecvLen = 3;
    return 0;
}

int PJSetPictureMute(int DevId, int Status)
{
    (void)DevId;
    pj.picmute = Status != 0;
    return 0;
}

int PJGetErrorStatus(int DevId, unsigned char *PjError)
{
    (void)DevId;
    *PjError = (unsigned char)pj.error;
    return 0;
}
