<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    REM VALVES VERSION 34
    REM NEW BINARY PROTOCOL
    REM NEW TIME MANAGEMENT PROTOCOL
    REM REMOVE MANUAL CONTROL OF MOTOR ON TIME, OFF TIME
    REM OUT OF OPERATION SIGN FOR NODE
    REM incremental expansion for release procedure
    REM New message for updating nodes vane steps info end other here
    REM USE AS BASED CHANNEL FOR SHOWING OF CONTROL TO VALVES AS NOT SOLVE AT  VERSION 33
    REM read many vane options station from ini files

    Private Vvalue As Single
    REM this is the step between transmiting efective data and transmition of other data
    REM SHOULD BE 1 FOR ONE SECOND, 60 FOR ONE MINUTE, 3600 FOR ONE HOUR
    REM PROBABLY THE BEST IS TO BE FOR NODES END MASTER MINUTE AND FOR LOCAL (COM PORT SEC)
    Private Last_Dest As Byte 'define the last destination of command for rapid response in case of frequent send, probably expire
    Private Last_Alarm As Byte 'Define the last alarm i wish to send
    Private Last_send_timeout As Byte

    ''' <summary>
    ''' In VB.NET one As clause covers every name in the list, so both fields here are Byte and each
    ''' holds 0 to 255.
    ''' </summary>
    Private Send_TXbuf_RFS, Send_Time_RFS As Byte    'SAVE AND SEND RFS (TIME LOG RECORD)

    ''' <summary>
    ''' Both names are String and stay Nothing until something assigns them.
    ''' </summary>
    Private Password_text, Password_save As String

    Private V24 As Byte
    Private start_delay As Byte
    Private Masterno As Byte
    Private Stored_Records_textbox_timeout As Byte

    REM **** DRAW ***

    REM SHOULD INITIALIZE EACH TIME AT STARTUP
    Private VaneLogText As String
    'LOCALS
    Private Vanename As String 'NAME OF VANE AT PROGRAMINING SECTION

    Private LogFile As String
    Private Data As Byte
    Private message As String 'internal copy of buffer
    ''' <summary>
    ''' A Byte length tops out at 255, so a longer block of serial input cannot be counted in this
    ''' field.
    ''' </summary>
    Private Datalen As Byte ' len o incomind data from serial port
    Private nbn As Byte ' SAVE CURRENT NODE NUMBER AT INCOMIND DATA

    Private N As Byte
    Private V As Byte 'VANE NO
    Private age As Single

    Private Mesgid As Char
    REM DATA TYPE VARIABLES
    Private status As Integer
    Private Alarm As Integer 'VANE FOR NODES, VANE AND NODE NUMBERS FOR NET
    REM if i receive time 
    Private log_tim As TimeSpan
    REM DAY OF MONTH
    Private Thismonth As Integer
    Private Thisday As Integer
    Private Logday As Integer
    ' local temponary variable
    Private Temp As Integer
    ' HOLD CURRENT TIME
    Private RTC As TimeSpan 'VERSION2 FROM TIMESPAN
    REM EDITORS
    Private Mposx As Integer
    Private Mposy As Integer
    ''' <summary>
    ''' Both coordinates are Integer. The pair on the next line follows the same rule.
    ''' </summary>
    Private xpos1, ypos1 As Integer
    Private xpos2, ypos2 As Integer ' EDITOR POSITION
    Private buttonused As System.Windows.Forms.Button
    REM SHOW VARIABLES
    Private Refresh_Time As Byte
    Private Refresh_Req As Byte
    Private Node_cnt As Byte
    ''' <summary>
    ''' With default overflow checking, a Byte counter throws OverflowException if it goes above 255
    ''' or below 0. A countdown has to stop at 0 rather than step past it.
    ''' </summary>
    Private sec_cnt As Byte
    Private Prog_timout As Short
    Private Send_mode As Byte
    Private Options_val As Short
    ''' <summary>
    ''' Point is a structure, so assigning Loc copies the coordinates. Changing the copy leaves the
    ''' source untouched.
    ''' </summary>
    Private Loc As System.Drawing.Point
    Private g As Drawing.Graphics
    Private p1 As Point
    Private p2 As Point
    Private valuesize As Short
    Private length As Short
    Private Logrfs As Boolean

    ' this is the port buffers
    Private RXlen As Short
    Private TXlen As Short
    Private SerialPort_Error As Byte

#Region "new definitions for automate programming"
    REM GLOBALS
    REM SHOULD BE INITIALIZE ALL TIME AT STARTUP

    Private Bused As System.Windows.Forms.Button

    '---------------------- FOR NODE PROGRAMING ------------------------------

    REM node control varibles
    REM display of button abled disabled

    REM VANE LOCAL STATE 1 BYTES FOR EACH NODE, BIT 1 0 CLOSE TRANSITION, 1 OPEN TRANSITION, 2 ACTIVE, 3 OUTPUT ON
    REM VANE NUMBER SHOULD BE CHECKED IN ORDER NOT TO BE MORE TAHN MAX VANES PER NODE

    REM PROGRAM VALUES
    REM PROGRAM DAY OF WEEK (1 BYTE /NODE EACH BIT 7 IS ENABLE ALL
    REM PROGRAME EVERY OPTION 0 NORMAL EXECUTE
    REM VANE TO EXECUTE for XX NODES, YY STEPS, VAL 0 EXECUTE AS SCHEDULE, ELSE MUST BE EXECUTED 
    REM VAN NUMBER IF 0
    REM DURATION AT SECS

#End Region

#Region "new definitions for free style node and vanes (code only)"
    REM in purpose of free style positions with local control an type of control or same, I try to declare variables as arrays
    REM the arrays wile be allocated at startup, later can be rearranged for memory optymisation

    REM VANES PROGRAM EXECUTE LIST
    REM Schedule Group
    REM vane for execute
    REM duration 
    REM Groups for each One
    REM multi
    Private Exelist_Size As Integer
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Show_next As System.Windows.Forms.CheckBox
    Friend WithEvents ΕΝΗΜΕΡΩΣΗNEXTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Char_size As System.Windows.Forms.TextBox
    Friend WithEvents ΕΠΑΝΑ_ΑΠΟΣΤΟΛΗToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents What_Button As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Rain_dur As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Set_Hum_Sensor As System.Windows.Forms.CheckBox
    Friend WithEvents Hum_Set_Panel As Panel
    Friend WithEvents Hum_H As Button
    Friend WithEvents Hum_exit As Button
    Friend WithEvents Hum_L As Button
    Friend WithEvents TextBox2 As TextBox
End Class
