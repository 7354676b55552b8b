' Shared state for the whole program: serial port settings with one SerialPort instance,
' fixed-size parameter tables for vanes and groups, a growable program list, and paths and flags.
' Every member is Shared, so all forms read and write the same values. The port selection form
' writes Porta and a result code in Form_ret_value.
Imports System.IO
Imports System.IO.Ports
Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

        Public Structure stud
            Public Location As Point
            Public neighbours As String
            Public dotime As Date
        End Structure

End Class
    Public Class GlobalVariables
    ''' <summary>
    ''' Default only; the port selection form overwrites it with the chosen port.
    ''' </summary>
    Public Shared Porta As String = "com1"
    Public Shared Baudrate As Integer = 115200

        Public Structure Gpar
            Public Multi As Short
            Public Vperc As Short
            Public Vstring As String
        End Structure

    ''' <summary>
    ''' Kept apart from the array bounds below, so changing it does not resize vanepar or Grouppar.
    ''' </summary>
    Public Shared Vane_no As Integer = 100    'MAXIMUM VANE NO
    Public Shared Group_no As Integer = 90     'MAXIMUM GROUP NO
    ''' <summary>
    ''' Created once, when the class is first used, and shared by all code; its port name and speed
    ''' are not set here.
    ''' </summary>
    Public Shared SerialPort1 As New SerialPort
    Public Structure vpar
            Public Location As Point
            Public Vnode As Short
            Public Minflow As Short
            Public Maxflow As Short
            Public Humidity As Short
            Public Sensor As Short
            Public Rain As Short
            Public PpLit As Short
            Public Ch_Delay As Short
            Public Vdescr As String
            Public Vdur_S As Integer
            Public Vlit_C As Integer
            Public Vdur_C As Integer
            Public Log_time As String
            Public Next_time As Integer
            Public Next_day As Byte
            Public Next_descr As String
            Public LperM As Integer
            Public Vstatus As Byte
            Public Valarm As Byte
            Public Logrfs As Byte
        End Structure

        Public Structure Wprogramm
            Public time As Date
            Public Ugroup As Integer
            Public progno As Integer
            Public Dperc As Byte
            Public Every As Byte
            Public Day As Byte
        End Structure

        ''' <summary>
        ''' A bound of 99 gives 100 elements, indices 0 to 99. Each element starts with zero numbers
        ''' and Nothing strings.
        ''' </summary>
        Public Shared vanepar(99) As vpar
        Public Shared Grouppar(99) As Gpar
        Public Shared Wprograms As New List(Of Wprogramm)
        Public Shared Last_dir As String         'LAST DIRECTORY SELECTED
        Public Shared Root_dir As String         'CURRENT DIRECTORY 
        Public Shared SizeX As Integer
        Public Shared SizeY As Integer
        Public Shared Prog_File As String
        Public Shared picturefile As String 'background picture
        Public Shared ApName As String 'Application name
        Public Shared SaveRFS As Boolean
    ''' <summary>
    ''' The port form sets 0 on OK and 2 on Cancel. As a Byte it reads 0 until first set, the same
    ''' value as OK.
    ''' </summary>
    Public Shared Form_ret_value As Byte
    Public Shared Technician As Boolean
End Class
