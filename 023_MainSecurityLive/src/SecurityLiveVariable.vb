' Holds state that every part of the plugin shares: a busy flag that ApplyParameters raises while
' assigning a value, and shared settings that the classification parameter reads and writes.
Option Strict On
Option Explicit On

Imports GesFineBdd

Public Module SecurityLiveVariable
    ''' <summary>
    ''' Set to True only around the assignment in ApplyParameters.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

End Module

''' <summary>
''' Definition of setting for this plugin
''' </summary>
Public Class SecurityLiveSetting

    Private Shared bConfig As Boolean = False
    Public Shared Property bOnlySortData() As Boolean
        Get
            Return bConfig
        End Get
        Set(ByVal value As Boolean)
            bConfig = value
        End Set
    End Property

    Private Shared iIdClassificationActif As Integer
    ''' <summary>
    ''' Process-wide; written by ApplyParameters and read by ReturnParametersSelected.
    ''' </summary>
    Public Shared Property iIdClassification() As Integer
        Get
            Return iIdClassificationActif
        End Get
        Set(ByVal value As Integer)
            iIdClassificationActif = value
        End Set
    End Property

End Class
