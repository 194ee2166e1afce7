' Holds per-form state fields and a constructor that builds the designer's controls; Option Strict
' Off allows late binding and implicit narrowing conversions.
Option Strict Off
Imports commonLib.utCommon
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports obnovik.utils

Partial Public Class frmMain
    Private m_version As String
    ''' <summary>
    ''' Initializers like this run for each new form before InitializeComponent executes in the
    ''' constructor.
    ''' </summary>
    Private objDAL As New clsDAL("ORACLE")
    Private bload As Boolean = False
    Dim dsCheckSheet As New DataSet
    Dim blnQC As Boolean = False
    Dim FileName As String
    Dim sitemList As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
