''' <summary>
''' Shared state for a grid flowchart editor, kept in one module so every form reads and writes the
''' same data. Direction codes run 0 to 3 (right, down, left, up), and block type codes run 0 to 15.
''' Editing dialogs such as microsw read the selected cell from iX and iY, then write into the
''' per-cell arrays at that index. Bitmap tables and setting strings sit alongside this grid.
''' </summary>
Module Module1
    ''' <summary>
    ''' Same value as the upper bound of the per-cell arrays declared below.
    ''' </summary>
    Public Const DefX As Integer = 20
    Public Const DefY As Integer = 20
    ''' <summary>
    ''' The four direction codes run clockwise from right. microsw lists its direction choices in
    ''' this same order, so a combo index can be stored as a direction code unchanged.
    ''' </summary>
    Public Const DefRight As Integer = 0
    Public Const DefBottom As Integer = 1
    Public Const DefLeft As Integer = 2
    Public Const DefTop As Integer = 3
    ''' <summary>
    ''' Exit directions and data1 category of a block laid from the palette.
    ''' </summary>
    Public Enum EN_TZ_YES_TYPE
        EN_YES_RIGHT = DefRight
        EN_YES_DOWN = DefBottom
        EN_YES_LEFT = DefLeft
        EN_YES_UP = DefTop
    End Enum
    ''' <summary>
    ''' These values match the Yes enum, so a cell's Yes and No exits share one numbering.
    ''' </summary>
    Public Enum EN_TZ_NO_TYPE
        EN_NO_RIGHT = DefRight
        EN_NO_DOWN = DefBottom
        EN_NO_LEFT = DefLeft
        EN_NO_UP = DefTop
    End Enum
    Public Enum EN_TZ_DATA1_TYPE
        EN_CATEGORY_NORMAL = 0
    End Enum
    ''' <summary>
    ''' Block type codes stored in iType. A microswitch dialog writes DefMicrosw (11) here when OK
    ''' is pressed.
    ''' </summary>
    Public Const DefNone As Integer = 0
    Public Const DefStart As Integer = 1
    Public Const DefNop As Integer = 2
    Public Const DefLabel As Integer = 3
    Public Const DefJump As Integer = 4
    Public Const DefSensor As Integer = 5
    Public Const DefMotor As Integer = 6
    Public Const DefTimerSet As Integer = 7
    Public Const DefTimerCheck As Integer = 8
    Public Const DefTimerSleep As Integer = 9
    Public Const DefBeep As Integer = 10
    Public Const DefMicrosw As Integer = 11
    Public Const DefDipsw As Integer = 12
    Public Const DefServo As Integer = 13
    Public Const DefLed As Integer = 14
    Public Const DefAnalog As Integer = 15

    ''' <summary>
    ''' Body type codes are held as strings, the same type as the sBODY_TYPE setting.
    ''' </summary>
    Public Const BODY_TYPE_MINI As String = "0"
    Public Const BODY_TYPE_MC As String = "1"
    Public Const BODY_TYPE_OMNI As String = "2"
    Public Const BODY_TYPE_RACER As String = "3"
    Public Const BODY_TYPE_RACERA As String = "4"
    Public Const BODY_TYPE_RACERF As String = "5"

    ''' <summary>
    ''' iX and iY pick the cell a dialog edits. microsw uses them directly as array indices, so they
    ''' must be set within 0..20 before that dialog opens.
    ''' </summary>
    Public iX As Integer
    Public iY As Integer
    Public iX2 As Integer
    Public iY2 As Integer

    Public DefBlockSizeX As Integer = 64
    Public DefBlockSizeY As Integer = 64
    Public DefArrowSizeX As Integer = 16
    Public DefArrowSizeY As Integer = 16
    ''' <summary>
    ''' Six parallel per-cell arrays. A VB declaration of (20, 20) gives indices 0..20, so each
    ''' array is 21 by 21. For a microswitch cell, iYes and iNo hold direction codes, and iData1
    ''' holds 0 for OFF or 1 for ON.
    ''' </summary>
    Public iType(20, 20) As Integer
    Public iYes(20, 20) As Integer
    Public iNo(20, 20) As Integer
    Public iData1(20, 20) As Integer
    Public iData2(20, 20) As Integer
    Public iSel(20, 20) As Integer

    ''' <summary>
    ''' Indices run 0..16, which covers each block type code from 0 to 15.
    ''' </summary>
    Public bBlock(16) As Bitmap
    Public bSensorOn(4) As Bitmap
    Public bSensorOff(4) As Bitmap
    Public bSensorMask(4) As Bitmap
    Public bSensor2On(8) As Bitmap
    Public bSensor2Off(8) As Bitmap
    Public bSensor2Mask(8) As Bitmap
    Public bMotorLeftPlus(4) As Bitmap
    Public bMotorLeftMinus(4) As Bitmap
    Public bMotorRightPlus(4) As Bitmap
    Public bMotorRightMinus(4) As Bitmap
    Public bMotor2LeftPlus(4) As Bitmap
    Public bMotor2LeftMinus(4) As Bitmap
    Public bMotor2RightPlus(4) As Bitmap
    Public bMotor2RightMinus(4) As Bitmap
    Public bMicroswOnOff(2) As Bitmap
    Public bMicrosw2OnOff(2) As Bitmap
    Public bDipswOn(4) As Bitmap
    Public bDipswOff(4) As Bitmap
    Public bServoAngle(7) As Bitmap
    Public bServo2Angle(7) As Bitmap
    Public bLedOn(4) As Bitmap
    Public bLedOff(4) As Bitmap
    Public bArrowNone As Bitmap
    Public bArrowNorm(4) As Bitmap
    Public bArrowYes(4) As Bitmap
    Public bArrowNo(4) As Bitmap
    Public bSelect As Bitmap
    Public bWhite As Bitmap
    Public bTransmit As Bitmap
    Public bLine(4) As Bitmap
    Public bSimulator As Bitmap
    Public bArrowFlowchart(4) As Bitmap

    ''' <summary>
    ''' sIconFilename is appended straight onto the application directory path in microsw_Load, so
    ''' it must start with its own path separator.
    ''' </summary>
    Public sFilename As String
    Public sIconFilename As String
    Public sBatchpath As String
    Public sCompilerpath As String
    Public sWriterpath As String
    Public sComport As String
    Public sRUN_PWM_R As String
    Public sRUN_PWM_L As String
    Public sSENSOR_NOT As String
    Public sXTAL_OUTER As String
    Public sCOM_AUTO As String
    Public sSERVO_CENTER_TIME As String
    Public sSERVO_RIGHT_TIME As String
    Public sBODY_TYPE As String
    Public sADVANCE_CENTER_AD As String
End Module
