' Declares one public module-level Boolean state flag, bGlobalInProgress, which starts as False;
' nothing in this module changes it.
Option Explicit On
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Environment
Imports System.Reflection
Imports System.Windows.Forms
Imports GesFineBdd.BddMod

Public Module LoanVariable

#Region "Variable d'etat"

    Public bGlobalInProgress As Boolean = False

#End Region


End Module
