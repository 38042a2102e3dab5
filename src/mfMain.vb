Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mfMain
    Inherits System.Windows.Forms.Form

    Private LoadEndYN As Boolean 'Проверка загрузки формы: выполняется ли процедура Form_Load
    Public NewOrImport As Boolean
    ''' <summary>
    ''' This starts as Nothing, not an empty string, until a value is assigned.
    ''' </summary>
    Public fnNNS As String 'переменная имён таблиц при добавлении нового автомобиля
    Public txtQueries As String
    ''' <summary>
    ''' Boolean fields start False, so until set this flag reads as "base present".
    ''' </summary>
    Public NoBase As Boolean 'флаг отсутствия базы данных
    ''' <summary>
    ''' This also starts False and reads as "car present" until set.
    ''' </summary>
    Public NoCar As Boolean 'флаг отсутствия автомобиля
    ''' <summary>
    ''' Integer fields start at 0 until assigned, and 0 is also a valid first index, so this value
    ''' alone cannot show that no car is selected.
    ''' </summary>
    Public CurrentCarTable As Integer 'текущая таблица
    Public CurrentCarName As String
    Public CurrentCarRow As Integer
    Public CurrentNewRun As Integer 'текущий новый пробег
    Private WState As Integer 'WindowState
    Public DrawPic As Boolean
    Public ChartsX As Boolean
    Public CheckX As Boolean
    Public CheckMM As Boolean
    ''' <summary>
    ''' This stays Nothing until assigned. Len and comparisons with "" treat Nothing as empty, but
    ''' calling a String method on it throws.
    ''' </summary>
    Public MiniOilData As String
    Public MiniKMData As String
    ''' <summary>
    ''' These error flags start False and are Private, so only this class can set them.
    ''' </summary>
    Private MiniOilDataErr As Boolean
    Private MiniKMDataErr As Boolean
    Private txt As String
    Public CloseOrNot As Boolean
    Public LOBMini As Boolean
    ''' <summary>
    ''' Color is a structure. Each of these holds Color.Empty until it is assigned.
    ''' </summary>
    Public cPenForOil, cPenForKM, cPenForBack, cPenForGrid As Color
    Public cPenForMax, cPenForMin, cPenForZoom, cPenForZero As Color
    ''' <summary>
    ''' As a Double, version values like 1.10 and 1.1 are the same number, so parts that differ only
    ''' by trailing zeros cannot be told apart.
    ''' </summary>
    Public CurrVerCS As Double
    Public ConvertDB As Boolean

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

End Class
