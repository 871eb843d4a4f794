' Compares a database version string with a decoded reference and picks a free numeric id, working
' on BddMod's shared oDataSetMain and oConnection. CheckVersion returns a LoginPathResult and
' passes the fetched version back through sError. FindFirstFreeId loads temporary tables into
' oDataSetMain and removes each one after reading it, so the same table name can be loaded again
' on a later call.
Imports System.Threading
Imports GesFineBdd

Partial Public Class F_Login
    Inherits Form

#Region "Methods"

    ''' <summary>
    ''' After the call, sError holds the version from GetDBVersion, or is empty if none came back.
    ''' An exception is logged and, like an empty version, gives error5.
    ''' </summary>
    Private Function CheckVersion(sLink As String, GetCurrent As Boolean, ByRef sError As String) As LoginPathResult
        Dim tsCorrect, tsCurrent As String()
        Dim sCheck As String
        Try
            sError = FormCallbacks.GetDBVersion(sLink, BddMod.oDataSetMain)
            If sError <> String.Empty Then

                ' Only when both strings split into exactly three dot-separated parts are they
                ' compared by number; otherwise exact string equality decides.
                tsCorrect = sError.Split("."c)
                tsCurrent = StringDecoder.DecodeString(-1934214826).Split("."c)

                If tsCurrent.Length = 3 AndAlso tsCorrect.Length = 3 Then
                    ' Only the third part is ranked: database "2.0.7" against reference "2.0.5"
                    ' gives 2, so CheckHight, and "2.0.3" gives -2, so CheckLow. A non-numeric
                    ' part makes CInt throw and ends in error5.
                    Dim iDiff As Integer = CInt(tsCorrect(2)) - CInt(tsCurrent(2))

                    If iDiff = 0 Then
                        If GetCurrent Then
                            ' With equal third parts, differing first or second parts still give
                            ' CheckOk, but when GetCurrent is set a decoded statement runs on
                            ' oConnection first.
                            If String.Compare(tsCorrect(0), tsCurrent(0), True) <> 0 OrElse String.Compare(tsCorrect(1), tsCurrent(1), True) <> 0 Then
                                sCheck = StringDecoder.DecodeString(-1934214843)
                                BddMod.ExecuteSQLNonQuery(sCheck, BddMod.oConnection, True, True, False, Nothing, String.Empty)
                            End If
                        End If
                        Return LoginPathResult.CheckOk
                    ElseIf iDiff > 0 Then
                        Return LoginPathResult.CheckHight
                    Else
                        Return LoginPathResult.CheckLow
                    End If
                Else
                    ' A shape mismatch counts as too low, never too high.
                    If sError <> StringDecoder.DecodeString(-1934214826) Then
                        Return LoginPathResult.CheckLow
                    Else
                        Return LoginPathResult.CheckOk
                    End If

                End If

            Else
                Return LoginPathResult.error5
            End If
        Catch ex As Exception
            WriteLog(StringDecoder.DecodeString(-1934101349), ex.Message & Environment.NewLine & ex.StackTrace)
            Return LoginPathResult.error5
        End Try

    End Function

    ''' <summary>
    ''' Returns idLib when it is nonzero and absent from the first table. Otherwise it returns the
    ''' smallest positive gap among both tables' ids, or 0 on any exception.
    ''' </summary>
    Private Function FindFirstFreeId(idLib As Integer) As Integer

        Dim sCurrentsIds As ArrayList
        Dim sql As String, bIsNext As Boolean

        Try

            sql = StringDecoder.DecodeString(-1934214853)
            BddMod.LoadTableBddInTableDts(StringDecoder.DecodeString(-1934214707), sql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

            sCurrentsIds = New ArrayList
            For Each dtrow As DataRow In BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934214707)).Rows
                ' Duplicates are skipped because the gap search relies on each sorted value
                ' sitting at its own index.
                If Not sCurrentsIds.Contains(CInt(dtrow(StringDecoder.DecodeString(-1934132573)))) Then
                    sCurrentsIds.Add(CInt(dtrow(StringDecoder.DecodeString(-1934132573))))
                End If
            Next

            BddMod.oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934214707))
            bIsNext = False
            If Not sCurrentsIds.Contains(idLib) AndAlso idLib <> 0 Then
                bIsNext = True
            Else

                sql = StringDecoder.DecodeString(-1934214659)
                BddMod.LoadTableBddInTableDts(StringDecoder.DecodeString(-1934214765), sql, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                For Each dtrow As DataRow In BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934214765)).Rows
                    ' Zero values from the second table are left out of the set.
                    If CInt(dtrow(StringDecoder.DecodeString(-1934214779))) <> 0 AndAlso Not sCurrentsIds.Contains(CInt(dtrow(StringDecoder.DecodeString(-1934214779)))) AndAlso Not sCurrentsIds.Contains(CInt(dtrow(StringDecoder.DecodeString(-1934214779)))) Then
                        sCurrentsIds.Add(CInt(dtrow(StringDecoder.DecodeString(-1934214779))))
                    End If
                Next
                BddMod.oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934214765))
            End If

            If bIsNext Then
                Return idLib
            Else
                If sCurrentsIds.Count <> 0 Then
                    ' on verifie que la liste ne contient pas de "troue"

                    sCurrentsIds.Sort()
                    ' Sorted {1,2,4} stops at i=3, since 4<>3, and returns 3. {1,2,3} has no gap
                    ' and returns 4, and an empty set returns 1.
                    For i As Integer = 1 To sCurrentsIds.Count
                        If CInt(sCurrentsIds(i - 1)) <> i Then
                            Return i
                        End If
                    Next

                    ' pas de troue , donc id en dernier
                    Return sCurrentsIds.Count + 1
                Else
                    Return 1
                End If
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

#End Region

#Region "Delegates"

#Region "Tasks"
    ''' <summary>
    ''' Private delegates are visible only inside F_Login; the public ones below can be named from
    ''' other classes.
    ''' </summary>
    Private Delegate Sub FormCloseHandler()
    Private Delegate Sub FormLoadHandler()
    Private Delegate Sub FormActionHandler()
    Private Delegate Sub LoginDataUpdateHandler()
    Private Delegate Sub FormStateHandler()
    Private Delegate Sub CheckDataDelegate()
#End Region

    Public Delegate Sub LoginLoadCheckDelegateHandler()
    Public Delegate Sub LoginInputPassDelegateHandler()
    Public Delegate Sub LoginDataSetupDelegateHandler()
#End Region

End Class
