''' <summary>
''' Declares the entry points of the native Fcad416 library so the project can call them as ordinary
''' functions, and module members are visible project-wide, which is how Form1 calls them
''' unqualified. Every function returns an Integer code that Form1 treats as an error when nonzero.
''' Form1 calls Fcad416_Open_Driver first, because it supplies the board number that the per-board
''' functions take, and calls Fcad416_Close_Driver when its window closes.
''' </summary>
Module Module1

    ''' <summary>
    ''' Both parameters are ByRef, so the driver writes the board count and board number straight
    ''' into the caller's variables; Form1 passes board_no(0) to receive the number.
    ''' </summary>
    Declare Function Fcad416_Open_Driver Lib "Fcad416" (ByRef num_board As Short, ByRef board_no As Short) As Integer
    Declare Function Fcad416_Start_Driver Lib "Fcad416" (ByVal Owner As Integer) As Integer
    Declare Function Fcad416_Stop_Driver Lib "Fcad416" () As Integer
    Declare Function Fcad416_Close_Driver Lib "Fcad416" () As Integer
    Declare Function Fcad416_Set_SampCh Lib "Fcad416" (ByVal board_no As Short, ByVal scan_ch As Integer, ByRef scan_order As Integer, ByVal range As Integer) As Integer
    Declare Function Fcad416_Set_InpMode Lib "Fcad416" (ByVal board_no As Short, ByVal Inp_mode As Integer, ByVal Ad_code As Integer) As Integer
    Declare Function Fcad416_Set_Trigger Lib "Fcad416" (ByVal trg_mode As Integer, ByVal trg_source As Integer, ByVal trg_type As Integer, ByVal trig_level1 As Integer, ByVal trig_level2 As Integer, ByVal Stop_Func As Integer) As Integer
    Declare Function Fcad416_Set_Clock Lib "Fcad416" (ByVal clk_source As Integer, ByVal set_mode As Integer, ByVal time_unit As Integer, ByVal clk_period As Integer, ByVal exclk_freq As Integer) As Integer
    Declare Function Fcad416_Set_ScanSpeed Lib "Fcad416" (ByVal ScanClockMode As Integer, ByVal ScanSpeed As Integer) As Integer
    Declare Function Fcad416_Start_Samp Lib "Fcad416" (ByVal post_samp As Integer) As Integer
    ''' <summary>
    ''' The three trailing parameters are ByRef, so the driver writes the counts and status into the
    ''' caller's variables; Form1 passes Status(0), which hands over the address of that array
    ''' element.
    ''' </summary>
    Declare Function Fcad416_Get_Status Lib "Fcad416" (ByVal board_no As Short, ByRef Post_Sampled As Integer, ByRef Pre_Sampled As Integer, ByRef Status As Integer) As Integer
    Declare Function Fcad416_Stop_Samp Lib "Fcad416" () As Integer
    Declare Function Fcad416_Stop_Samp_Loop Lib "Fcad416" () As Integer
    Declare Function Fcad416_Clear_Flags Lib "Fcad416" (ByVal board_no As Short, ByVal clear_bits As Integer) As Integer
    Declare Function Fcad416_Set_SampLoop Lib "Fcad416" (ByVal ring As Integer) As Integer
    Declare Function Fcad416_Set_TransferSize Lib "Fcad416" (ByVal size As Integer) As Integer
    ''' <summary>
    ''' bufptr is a ByRef Short, so passing an array's first element hands over the address where
    ''' the array begins, while buf_size travels separately by value.
    ''' </summary>
    Declare Function Fcad416_Read_DllData Lib "Fcad416" (ByVal board_no As Short, ByVal no_data As Integer, ByVal data_pos As Integer, ByRef bufptr As Short, ByVal buf_size As Integer) As Integer
    Declare Function Fcad416_Get_OneScan Lib "Fcad416" (ByVal board_no As Short, ByRef bufptr As Short, ByVal buf_size As Integer) As Integer
    Declare Function Fcad416_Set_ServiceReq_Pol Lib "Fcad416" (ByVal board_no As Short, ByVal sig_pol As Short) As Integer
    Declare Function Fcad416_Get_ServiceReq Lib "Fcad416" (ByVal board_no As Short, ByRef service_req As Byte) As Integer
    Declare Function Fcad416_Clear_ServiceReq Lib "Fcad416" (ByVal board_no As Short) As Integer
    ''' <summary>
    ''' Byte parameters carry eight bits; Form1 masks outdata down to its low four bits before
    ''' calling Out_Aux and shows the byte from In_Aux in hex.
    ''' </summary>
    Declare Function Fcad416_Out_Aux Lib "Fcad416" (ByVal board_no As Short, ByVal outdata As Byte) As Integer
    Declare Function Fcad416_In_Aux Lib "Fcad416" (ByVal board_no As Short, ByRef indata As Byte) As Integer
    Declare Function Fcad416_Get_LibVer Lib "Fcad416" (ByRef ver As Integer) As Integer
    Declare Function Fcad416_Get_FirmVer Lib "Fcad416" (ByVal board_no As Short, ByRef ver As Integer) As Integer
    Declare Function Fcad416_Set_Memory Lib "Fcad416" (ByVal board_no As Short, ByVal mem As Integer) As Integer
    Declare Function Fcad416_Read_DirectRam Lib "Fcad416" (ByVal board_no As Short, ByVal no_data As Integer, ByVal data_pos As Integer, ByRef bufptr As Short, ByVal buf_size As Integer) As Integer
    Declare Function Fcad416_Plus_Message Lib "Fcad416" (ByVal board_no As Short, ByVal Bit_Of_Message As Integer) As Integer
    Declare Function Fcad416_Set_Calibration Lib "Fcad416" (ByVal board_no As Short, ByVal memory_address As Byte, ByVal calibrate_data As Byte, ByVal Mode As Integer) As Integer
    Declare Function Fcad416_Get_Calibration Lib "Fcad416" (ByVal board_no As Short, ByVal memory_address As Byte, ByRef calibrate_data As Byte, ByVal Mode As Integer) As Integer
    Declare Function Fcad416_Handring_Eeprom Lib "Fcad416" (ByVal board_no As Short, ByVal Mode As Integer) As Integer

    ''' <summary>
    ''' Win32 constants: GWL_WNDPROC (-4) is the window-long index of a window procedure and WM_USER
    ''' (&amp;H400) begins the application-defined message range; being Private, they are reachable
    ''' only inside this module.
    ''' </summary>
    Private Const GWL_WNDPROC As Short = -4
    Private Const WM_USER As Short = &H400S
    ''' <summary>
    ''' Public module field, so any code in the project can read or set it without qualification.
    ''' </summary>
    Public lpOrg As Integer

End Module
