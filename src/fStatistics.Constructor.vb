Option Explicit On
Option Strict On

Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True, never on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms

#Region "Clases"
    Private Comparer As New ItemComparer
    Private SortColumn As Integer = 1
    Private AddEdit As String = "Normal"

    Public dsLocal As New Data.DataSet
    Public dsLOLocal As New Data.DataSet
    Public dsTMPLocal As New Data.DataSet

#End Region

End Class
