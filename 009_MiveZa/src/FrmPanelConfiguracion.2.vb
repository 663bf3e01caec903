Imports System.ServiceProcess
Imports DfiscalCom
Imports TalteRex
Imports TfhkaNet
Imports CydeTra

Partial Public Class FrmPanelConfiguracion
    Inherits DevComponents.DotNetBar.Metro.MetroForm

    'Requerido por el Diseñador de Windows Forms

    Public stSerialC As String = ""

    ''' <summary>
    ''' NroUnico 0 and empty NumeroD mean no transaction yet, so neither field is ever Nothing.
    ''' </summary>
    Private _lastProcessedTransaction As New cUtlTransaccionProcesada With {.NroUnico = 0, .NumeroD = ""}
    Private _currentProcessedTransaction As New cUtlTransaccionProcesada With {.NroUnico = 0, .NumeroD = ""}
    Private _isBusy As Boolean = False

    Private _config As New CydeTra.cConfig

    ''' <summary>
    ''' Read once at construction and fixed afterwards.
    ''' </summary>
    Private ReadOnly _defaultValue As String = App.EmbeddedStrings.ReadString(378789)
    ''' -------------------------------------------------------------------
    '''   METODO>:   New
    ''' --------------------------------------------------------------------
    ''' <resumen>
    ''' Nombre del metodo: New
    ''' Proposito........: Initialize the form and any necessary components.
    ''' </resumen>
    ''' --------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only on explicit disposal; during finalization the container may already be
            ' collected.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' In Finally so the base form is always disposed, even if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
