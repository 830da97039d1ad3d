#Region "Using directives"

Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports DokMD.edokadb

#End Region
''' <summary>
''' Members of a module are shared by all code in the process, so every form and thread reads and
''' writes these same values.
''' </summary>
Module Globals
    ''' <summary>
    ''' One provider instance, created on first use of the module and then shared by all callers.
    ''' </summary>
    Public conn As New clsConnectionProvider
    Public iMerker As Integer = 0
    Public fMehrfachdruck As frmMehrfachdruck
    Public g_bRun As Boolean
    Public tgnummer As String = "ux4711"
    Public sConnectionString As String
    Public ConnectionFileName As String = ""
    Public Userdata As New DataSet
    Public _HashThreads As New Hashtable()
    ' The print jobs' threads add and change entries while the list is built from it.
    Public _HashDruckanzeige As Hashtable = Hashtable.Synchronized(New Hashtable())
    Public Packagegroesse As Integer
    Public DelayTime As Integer
    Public temppfad As String = "h:\tssettings\edoka\"
    Public Spalten As New DataTable
    Public Mitarbeiternr As Integer
    Public Partnernr As String
    Public PartnerKurzbezeichnung As String
End Module

'Die Verweise "Microsoft Excel 12.0 Object Library" und 
'"Microsoft Office 12.0 Object Library" sind nötig und werden in den
'Projekteigenschaften des VB.Net Projekts eingetragen
