/*
 * Stand-in for the Fcad416 driver library of the 16-bit A/D board, a device these machines lack.
 * It simulates one board, number 0, and holds only the functions that VB2008Plus calls. Each
 * answers 0 when it succeeds and nonzero when the driver is not open, the board number is not the
 * board's, or the request does not fit the board. Built as libFcad416.so, which Mono loads for
 * Declare ... Lib "Fcad416".
 */

#define BOARD_NO 0
#define NG 1

static int opened;
static int post_scans, pre_scans;   /* scans of the last measurement, after and before the trigger */
static int status_block[2];
static unsigned char aux_lines;     /* the four output lines, wired back to the four inputs */

static int board_ok(short board_no)
{
    return opened && board_no == BOARD_NO;
}

int Fcad416_Open_Driver(short *num_board, short *board_no)
{
    opened = 1;
    aux_lines = 0;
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
