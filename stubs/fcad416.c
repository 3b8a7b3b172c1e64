/*
 * Stand-in for the Fcad416 driver library of the 16-bit A/D board, a device these machines lack.
 * It simulates one board, number 0, and holds only the functions that VB2008Plus calls. Each
 * answers 0 when it succeeds and nonzero when the driver is not open, the board number is not the
 * board's, or the request does not fit the board. Built as libFcad416.so, which Mono loads for
 * Declare ... Lib "Fcad416".
 */

#include <math.h>
#include <string.h>

#define BOARD_NO 0
#define NG 1

static int opened;
static int post_scans, pre_scans;   /* scans of the last measurement, after and before the trigger */
static int status_block[2];
static unsigned char aux_lines;     /* the four output lines, wired back to the four inputs */
static int scan_ch, scan_order[16]; /* inputs scanned, in scan order */
static int ram_words;               /* pre-trigger RAM */

static int board_ok(short board_no)
{
    return opened && board_no == BOARD_NO;
}

int Fcad416_Open_Driver(short *num_board, short *board_no)
{
    opened = 1;
    aux_lines = 0;
    scan_ch = 1;
    scan_order[0] = ram_words = 0;
    post_scans = pre_scans = status_block[0] = status_block[1] = 0;
    *num_board = 1;
    *board_no = BOARD_NO;
    return 0;
}

int Fcad416_Close_Driver(void)
{
    if (!opened)
        return NG;
    opened = 0;
    return 0;
}

int Fcad416_Get_Status(short board_no, int *post_sampled, int *pre_sampled, int *status)
{
    if (!board_ok(board_no))
        return NG;
    *post_sampled = post_scans;
    *pre_sampled = pre_scans;
    status[0] = status_block[0];
    status[1] = status_block[1];
    return 0;
}

int Fcad416_Out_Aux(short board_no, unsigned char outdata)
{
    if (!board_ok(board_no))
        return NG;
    aux_lines = outdata & 15;
    return 0;
}

int Fcad416_In_Aux(short board_no, unsigned char *indata)
{
    if (!board_ok(board_no))
        return NG;
    *indata = aux_lines;
    return 0;
}

int Fcad416_Set_SampCh(short board_no, int ch, int *order, int range)
{
    if (!board_ok(board_no) || ch < 1 || ch > 16)
        return NG;
    scan_ch = ch;
    memcpy(scan_order, order, ch * sizeof(int));
    return 0;
}

int Fcad416_Set_Memory(short board_no, int mem)
{
    if (!board_ok(board_no) || mem < 0 || mem > 7)
        return NG;
    ram_words = mem * 1048576;
    return 0;
}

/* One finished measurement: the RAM full of scans before the trigger, post_samp scans after it. */
int Fcad416_Start_Samp(int post_samp)
{
    if (!opened || post_samp < 0)
        return NG;
    post_scans = post_samp;
    pre_scans = ram_words / scan_ch;
    status_block[0] = 1;                        /* sampling ended */
    status_block[1] = pre_scans > 0 ? 16 : 0;   /* pre-trigger RAM full */
    return 0;
}

/* The 16-bit code of an input at scan t of the record (pre-trigger scans first): a sine of its
 * own level, with input + 1 periods over the record and a phase of input radians. */
static short sample(long long t, int input)
{
    double level = 32768 + (input % 8 - 3.5) * 6000;
    double v = level + 4000 * sin(2 * M_PI * (input + 1) * t / (pre_scans + post_scans) + input);
    return (short)(unsigned short)v;
}

static int copy_scans(short board_no, int no_data, int data_pos, int first, int held, short *buf, int buf_size)
{
    int k, c;

    if (!board_ok(board_no) || no_data < 0 || data_pos < 0 || (long long)data_pos + no_data > held
        || (long long)no_data * scan_ch * 2 > buf_size)
        return NG;
    for (k = 0; k < no_data; k++)
        for (c = 0; c < scan_ch; c++)
            buf[k * scan_ch + c] = sample(first + data_pos + k, scan_order[c]);
    return 0;
}

int Fcad416_Read_DllData(short board_no, int no_data, int data_pos, short *bufptr, int buf_size)
{
    return copy_scans(board_no, no_data, data_pos, pre_scans, post_scans, bufptr, buf_size);
}

int Fcad416_Read_DirectRam(short board_no, int no_data, int data_pos, short *bufptr, int buf_size)
{
    return copy_scans(board_no, no_data, data_pos, 0, pre_scans, bufptr, buf_size);
}
