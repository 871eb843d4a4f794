Imports System.IO
Imports GesFineBdd.BddMod

Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

#Region "Create SQLite database procedures"

    ''' <summary>
    ''' Build SQLite Database file.
    ''' </summary>
    ''' <param name="stPathFileAACCESS">AACCESS Database file path</param>
    Private Function TryBuildDatabase(ByVal stPathFileAACCESS As String, ByVal bForce As Boolean) As Boolean

        'Create SQLite Database declaration of tables, indexes, ...
        Try
            'If the file already exists.
            If oFileFolder.FileExists(stPathFileAACCESS) Then

                'If chosen the manual login.
                If eLoginType = LoginType.LoginUser Then
                    ' Only an explicit Yes deletes the file. Button2, which is No for YesNo, is
                    ' passed as the default, so pressing Enter keeps the existing file. Any result
                    ' other than Yes takes the Else branch and returns False with the file left in
                    ' place. Login types other than LoginUser delete the file without asking.
                    If oMsg.ShowDialog(oRM.GetString("stDbPathRecreate"), StringDecoder.DecodeString(-1934141200), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The wait cursor is set only on this Yes path. The decline path and the
                        ' path for other login types never set it, and no later line in this
                        ' method sets Cursor.Current again, so nothing here puts back the cursor
                        ' that was showing before the build.
                        Cursor.Current = Windows.Forms.Cursors.WaitCursor
                        ' DoEvents lets pending window messages run, so the closed dialog is
                        ' repainted away and the wait cursor shows before the delete and the
                        ' script run that follow. Pending user input is processed here as well.
                        Windows.Forms.Application.DoEvents()

                        'Erase the existing Database file.
                        oFileFolder.FileDelete(stPathFileAACCESS, String.Empty)
                    Else
                        ' Declining ends the method with no change: the file, oConnection and the
                        ' stored path stay as they were. The caller receives the same False as for
                        ' a failed build, so it cannot tell a refusal from an error by the return
                        ' value alone.
                        If _loginWorker.IsBusy Then
                            ' While the worker is running, messages go through ReportProgress
                            ' instead of being written here. The array mirrors the direct branch.
                            ' Element 0 is the text the direct branch passes to DisplayLog, and
                            ' String.Empty means nothing is shown. Element 1 is the text it passes
                            ' to WriteLog. Element 2 is the status passed to Check, Nothing except
                            ' in the Catch block. Element 3 is Nothing in every call in this
                            ' method.
                            _loginWorker.ReportProgress(eWpg.Msg, New Object() {String.Empty, StringDecoder.DecodeString(-1934105756), Nothing, Nothing})
                        Else
                            ' In both branches a refusal is only logged, never displayed; the
                            ' worker message has an empty element 0 for the same reason.
                            WriteLog(StringDecoder.DecodeString(-1934102684), StringDecoder.DecodeString(-1934105756))
                        End If
                        ' This Return sits inside the Try block, which has no Finally. It leaves
                        ' the method at once, so the removal check, the progress messages, the
                        ' path switch and the script below are all skipped, and the Catch block
                        ' does not run.
                        Return False
                    End If
                Else
                    'Erase the existing Database file.
                    oFileFolder.FileDelete(stPathFileAACCESS, String.Empty)
                End If

            End If

            'Check that the existing Database file is removed.
            If oFileFolder.FileExists(stPathFileAACCESS) Then
                'File is not created.
                If _loginWorker.IsBusy Then
                    ' This check runs whether or not the file existed at the start. It stops the
                    ' build when stPathFileAACCESS is still present after the delete, so nothing
                    ' below runs while it exists. The warning is formatted with
                    ' DecodeString(-1934158868), the same name used for the new file below. The
                    ' three messages go out as separate reports, in the order the direct branch
                    ' displays and logs them.
                    _loginWorker.ReportProgress(eWpg.Msg, New Object() {String.Format(oRM.GetString("stWarningSQLiteNotCreated"), StringDecoder.DecodeString(-1934158868)), StringDecoder.DecodeString(-1934105816), Nothing, Nothing})
                    ' This report carries only display text, and the next one carries only log
                    ' text, matching the separate DisplayLog and WriteLog calls in the direct
                    ' branch.
                    _loginWorker.ReportProgress(eWpg.Msg, New Object() {oRM.GetString("stMsgCheckInstallationSQLite"), String.Empty, Nothing, Nothing})
                    ' IsBusy only says whether the worker is running, not which thread is running
                    ' this method. Each of these three reports, like every ReportProgress call in
                    ' this method, passes eWpg.Msg as its first argument; only the contents of the
                    ' array differ from one report to the next.
                    _loginWorker.ReportProgress(eWpg.Msg, New Object() {String.Empty, StringDecoder.DecodeString(-1934105607), Nothing, Nothing})
                Else
                    ' Two lines go to the display and two to the log. The log lines use
                    ' DecodeString(-1934140771) as the first argument, the same as the file-stage
                    ' messages at 72. The decline, script-result and exception paths use
                    ' DecodeString(-1934102684).
                    DisplayLog(String.Format(oRM.GetString("stWarningSQLiteNotCreated"), StringDecoder.DecodeString(-1934158868)))
                    ' The second display line is the stMsgCheckInstallationSQLite resource text as
                    ' it stands, with no String.Format, so unlike the warning above it carries no
                    ' file name.
                    DisplayLog(oRM.GetString("stMsgCheckInstallationSQLite"))
                    ' Both log lines are written after both display lines. The direct branch
                    ' therefore sends its two displays and then its two logs together, while the
                    ' worker branch spreads the same four texts over three reports.
                    WriteLog(StringDecoder.DecodeString(-1934140771), StringDecoder.DecodeString(-1934105816))
                    ' Only the Return below follows the two log calls. The direct branch changes
                    ' no login status here, just as the worker branch leaves element 2 as Nothing.
                    WriteLog(StringDecoder.DecodeString(-1934140771), StringDecoder.DecodeString(-1934105607))
                End If

                ' Returning here, like the decline path, leaves oConnection.ConnectionString and
                ' the stored database path unchanged. Only the code from the connection-string
                ' line on switches them to the new file. Once switched, they stay switched even if
                ' the script later fails.
                Return False
            End If

            'File is created.
            If _loginWorker.IsBusy Then
                ' These messages go out before the connection is pointed at the new file and
                ' before the script runs. They mark the point reached, not a finished database.
                ' Whether the build worked is known only from ExecuteBuildDataBase below.
                _loginWorker.ReportProgress(eWpg.Msg, New Object() {oRM.GetString("stMsgDbCreate"), StringDecoder.DecodeString(-1934105708), Nothing, Nothing})
                ' The messages are split into two reports so that the first is both displayed and
                ' logged and the second is only logged. This matches the one DisplayLog call and
                ' the two WriteLog calls in the direct branch.
                _loginWorker.ReportProgress(eWpg.Msg, New Object() {String.Empty, StringDecoder.DecodeString(-1934105665), Nothing, Nothing})
            Else
                'Log message file is created.
                DisplayLog(oRM.GetString("stMsgDbCreate"))
                ' DisplayLog runs before either WriteLog call. The displayed text comes from the
                ' stMsgDbCreate resource through oRM, while the logged texts come from fixed
                ' DecodeString keys, so a change in the resource text alters only what is
                ' displayed, never the log.
                WriteLog(StringDecoder.DecodeString(-1934140771), StringDecoder.DecodeString(-1934105708))
                ' This line is logged and never displayed, matching the worker report whose
                ' element 0 is String.Empty.
                WriteLog(StringDecoder.DecodeString(-1934140771), StringDecoder.DecodeString(-1934105665))
            End If

            'Change database path to SQLite.
            oConnection.ConnectionString = Get_ConnectionString(Path.Combine(Path.GetDirectoryName(stPathFileAACCESS), StringDecoder.DecodeString(-1934158868)))
            ' The connection string on the line above and this stored path use the same
            ' expression: the folder of stPathFileAACCESS joined with the name from
            ' DecodeString(-1934158868). Change both together, or later code will open a different
            ' file from the one the script builds. The file checked and deleted above is
            ' stPathFileAACCESS itself. The file opened here is that fixed name in the same
            ' folder, so the two are the same file only when the names match. For a root path such
            ' as "C:\", Path.GetDirectoryName returns Nothing and Path.Combine throws, which lands
            ' in the Catch block. For a bare file name it returns an empty string, and the result
            ' is a relative path resolved against the current directory.
            Set_stPathFileDB(Path.Combine(Path.GetDirectoryName(stPathFileAACCESS), StringDecoder.DecodeString(-1934158868)))

            'Creation of the table in the database.
            Dim stSQL As String = String.Empty
            ' str0 holds the True literal and str1 the False literal, the reverse of what the
            ' digits might suggest. Every value below that uses str0 is True. Both come from
            ' Get_BoolToSQL, so no boolean text is written into the fragments themselves.
            Dim str0 As String = Get_BoolToSQL(True)
            ' Each literal is computed once here and reused for every boolean inserted into the
            ' script. Whatever text Get_BoolToSQL returns for True or False therefore appears
            ' identically everywhere, and changing that method changes all of those values at
            ' once.
            Dim str1 As String = Get_BoolToSQL(False)

            ' stSQL starts empty, and every addition begins with Environment.NewLine, so the
            ' script opens with a line break and each fragment sits on its own line. The whole
            ' script is passed in one ExecuteBuildDataBase call. Statements run in the order they
            ' are appended, so a statement that refers to another must stay after it.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934106017)
            ' Blocks whose second fragment is DecodeString(-1934105947), like this one, have their
            ' own shape: a head, that fragment, the lines that differ, and
            ' DecodeString(-1934104719) at the end. Every multi-line block in the script ends with
            ' DecodeString(-1934104719).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934105954) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105263) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105247) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105295) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105149) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105198) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105180) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105495) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105543) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105400) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105446) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105425) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Single-line statements like this one have no DecodeString(-1934104719) ending; they
            ' stand between the multi-line blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934104726)
            ' Most blocks share this shape: a head, then DecodeString(-1934104935),
            ' DecodeString(-1934104950) and DecodeString(-1934104903), then the lines that differ,
            ' then DecodeString(-1934125009) and DecodeString(-1934104719). Only the head and the
            ' lines between the shared fragments change from block to block. This block and the
            ' one at 109 differ only in the head and the fragment before
            ' DecodeString(-1934125009). The same pairing recurs through the script, usually after
            ' one or two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934104865) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104915) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124944) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Each append assigns a new string to stSQL. .NET strings are immutable, so every &
            ' chain copies the whole script built so far, together with the new block, into a
            ' fresh string. The script is rebuilt once for each statement appended, and more than
            ' one hundred appends follow.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934124837) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104915) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124894) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' The integers 1 to 6 are joined with DecodeString(-1934142888), and the list is
            ' closed with DecodeString(-1934146381). VB's & turns each Integer into its digits, so
            ' the text is "1", the separator, "2", and so on. Adding a value needs another
            ' separator between it and its neighbour.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934124271) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124252) & 1 & StringDecoder.DecodeString(-1934142888) & 2 & StringDecoder.DecodeString(-1934142888) & 3 & StringDecoder.DecodeString(-1934142888) & 4 & StringDecoder.DecodeString(-1934142888) & 5 & StringDecoder.DecodeString(-1934142888) & 6 & StringDecoder.DecodeString(-1934146381) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124062) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124108) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124473) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124535) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124328) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124309) &
                Environment.NewLine & StringDecoder.DecodeString(-1934124358) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123699) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements follow the numbered-list block. The code places only
            ' Environment.NewLine between statements, so whatever divides one statement from the
            ' next has to be part of the fragment text itself.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123745)
            ' This is the second of the two single-line statements and the last thing appended
            ' before the pair that opens with DecodeString(-1934124015).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123619)
            ' This block starts a pair whose first varying line is DecodeString(-1934123811) in
            ' both blocks. This block ends its varying part with DecodeString(-1934123885).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934124015) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123811) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123885) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above and has DecodeString(-1934123259) where that block
            ' has DecodeString(-1934123885). The shared key is written out separately in each
            ' block, so a change meant for both has to be made in both places.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123199) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123811) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123259) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Between the pairs, single-line statements come one or two at a time. Here two of
            ' them stand between the pair above and the pair below.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123021)
            ' This is the second of the two statements. The block after it begins the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123503)
            ' This pair shares DecodeString(-1934123295) as its first varying line.
            ' DecodeString(-1934126752) is this block's own closing line before the shared ending.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934123485) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123295) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126752) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This is the second block of the DecodeString(-1934123295) pair.
            ' DecodeString(-1934126707) is the only fragment, besides the head, that it does not
            ' share with the block above.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126639) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934123295) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126707) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single statement, not two, separates this pair from the block that follows.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126982)
            ' No other block in the script uses DecodeString(-1934126215) or
            ' DecodeString(-1934126090), so this common-shape block has no partner. A block built
            ' on DecodeString(-1934105947) follows it instead.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126915) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126215) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126090) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block uses the DecodeString(-1934105947) shape in its smallest form, with one
            ' line, DecodeString(-1934126483), between the opening fragment and the closing
            ' DecodeString(-1934104719).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126172) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126483) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One True value from str0, closed with DecodeString(-1934146381), the same closing
            ' fragment used at 117 and 258.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126530) & str0 & StringDecoder.DecodeString(-1934146381)
            ' This single-line statement comes right after the one-value statement and before the
            ' pair that shares DecodeString(-1934125792).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126360)
            ' This pair shares DecodeString(-1934125792). This block's own varying line is
            ' DecodeString(-1934125670).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934125724) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125792) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125670) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above. It differs from it only in the head and in
            ' DecodeString(-1934126065).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934126008) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125792) &
                Environment.NewLine & StringDecoder.DecodeString(-1934126065) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements again separate a finished pair from the next group.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934125827)
            ' This second single-line statement is followed by a common-shape block that has no
            ' partner.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934125215)
            ' DecodeString(-1934125466) and DecodeString(-1934125429) appear nowhere else, so this
            ' block stands alone before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934125478) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125466) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125429) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934128891). Here the second varying line is
            ' DecodeString(-1934128720).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934128775) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128891) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128720) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above. Its own line is DecodeString(-1934128930), and
            ' everything else but the head is shared.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934129042) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128891) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128930) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement sits between the pair above and the group below.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934129012)
            ' This common-shape block has no partner. Like the alone-standing blocks further down,
            ' it is followed by two short blocks that each have a single varying line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934128138) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128206) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128544) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This is the short form of the common shape, with a single fragment between the
            ' shared opening fragments and DecodeString(-1934125009). This block and the next have
            ' no varying fragment in common.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934128418) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934128486) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This is the second short block, with DecodeString(-1934127667) as its only varying
            ' line. Lining it up with the block above does not make them a pair, because neither
            ' shares its varying line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934127863) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934127667) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single statement comes before the unpaired block that precedes the one-value False
            ' statement.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934128008)
            ' DecodeString(-1934127234) and DecodeString(-1934127313) are unique to this block. It
            ' is followed by the DecodeString(-1934105947)-shaped block that carries a single str1
            ' value.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934127950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934127234) &
                Environment.NewLine & StringDecoder.DecodeString(-1934127313) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' The single value in this block comes from str1, so it is False; the matching block
            ' at 283 uses str0, so its value is True.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934127203) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934127198) & str1 & StringDecoder.DecodeString(-1934140497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Ten values take str1 (False) and the last five take str0 (True), each placed after
            ' its own fragment. Fragments and values alternate one to one. Adding or removing a
            ' fragment without its value shifts every later value into the wrong place.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934127517) & str1 &
                StringDecoder.DecodeString(-1934127570) & str1 &
                StringDecoder.DecodeString(-1934127377) & str1 &
                StringDecoder.DecodeString(-1934127444) & str1 &
                StringDecoder.DecodeString(-1934130835) & str1 &
                StringDecoder.DecodeString(-1934130902) & str1 &
                StringDecoder.DecodeString(-1934130709) & str1 &
                StringDecoder.DecodeString(-1934130776) & str1 &
                StringDecoder.DecodeString(-1934131095) & str1 &
                StringDecoder.DecodeString(-1934131150) & str1 &
                StringDecoder.DecodeString(-1934130946) & str0 &
                StringDecoder.DecodeString(-1934131009) & str0 &
                StringDecoder.DecodeString(-1934130308) & str0 &
                StringDecoder.DecodeString(-1934130371) & str0 &
                StringDecoder.DecodeString(-1934130234) & str0 &
                StringDecoder.DecodeString(-1934146381)
            ' This single-line statement follows the fifteen-value statement directly, with
            ' nothing inserted into it.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934130301)
            ' This unpaired common-shape block has the varying lines DecodeString(-1934130541) and
            ' DecodeString(-1934129914), and it comes right before the one-value True statement.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934130475) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934130541) &
                Environment.NewLine & StringDecoder.DecodeString(-1934129914) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' The str0 value here is closed by DecodeString(-1934140497), the same closing that
            ' follows the str1 value in the earlier single-value block, not
            ' DecodeString(-1934146381). Keep each value's own closing fragment if the value is
            ' moved or copied.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934129673) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934129730) & str0 & StringDecoder.DecodeString(-1934140497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934130116), and DecodeString(-1934129930) is this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934130050) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934130116) &
                Environment.NewLine & StringDecoder.DecodeString(-1934129930) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above and uses DecodeString(-1934129380) in place of
            ' DecodeString(-1934129930).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934130009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934130116) &
                Environment.NewLine & StringDecoder.DecodeString(-1934129380) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements follow the pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934129203)
            ' This is the second single-line statement, placed right before an unpaired
            ' common-shape block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934116360)
            ' DecodeString(-1934116671) and DecodeString(-1934116070) occur only here, so this
            ' block is unpaired. The pair below follows it with no single-line statement between
            ' them.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934116859) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116671) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116070) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934115948). DecodeString(-1934116307) closes this
            ' block's varying part.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934115896) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115948) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116307) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934115497) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934116197) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115948) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This DecodeString(-1934105947)-shaped block has the single middle line
            ' DecodeString(-1934115382) and no inserted value.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934115579) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115382) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement follows the opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934115758)
            ' This second single-line statement comes right before the block that inserts the
            ' literal 1 twice.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934114949)
            ' The literal 1 is placed twice, each time between its own pair of fragments.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934115071) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934114858) &
                Environment.NewLine & StringDecoder.DecodeString(-1934114918) &
                Environment.NewLine & StringDecoder.DecodeString(-1934114898) & 1 & StringDecoder.DecodeString(-1934140497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115219) & 1 & StringDecoder.DecodeString(-1934146381) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934115181). DecodeString(-1934118826) is the line
            ' that belongs to this block alone.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934115113) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115181) &
                Environment.NewLine & StringDecoder.DecodeString(-1934118826) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above and swaps in DecodeString(-1934118757).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934118908) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934115181) &
                Environment.NewLine & StringDecoder.DecodeString(-1934118757) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements separate the pairs once more.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934118071)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117916)
            ' This pair shares DecodeString(-1934118292). This block's own line is
            ' DecodeString(-1934118246).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117970) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934118292) &
                Environment.NewLine & StringDecoder.DecodeString(-1934118246) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934117576) as its only own
            ' fragment.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117557) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934118292) &
                Environment.NewLine & StringDecoder.DecodeString(-1934117576) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117399)
            ' This is the last single-line statement before that block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117651)
            ' This DecodeString(-1934105947)-shaped block has five middle lines and no inserted
            ' values, so its text is fixed entirely by the decoded fragments.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117707) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116996) &
                Environment.NewLine & StringDecoder.DecodeString(-1934117115) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116918) &
                Environment.NewLine & StringDecoder.DecodeString(-1934116973) &
                Environment.NewLine & StringDecoder.DecodeString(-1934117285) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This common-shape block stands alone. The block after it has the same shape, but the
            ' two share no varying fragment.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934117347) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934117157) &
                Environment.NewLine & StringDecoder.DecodeString(-1934120468) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' DecodeString(-1934120917) and DecodeString(-1934119951) are unique to this block, so
            ' it and the block above are two separate unpaired blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934120867) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934120917) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119951) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements lead into the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934120018)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934120194)
            ' This pair shares DecodeString(-1934119556), with DecodeString(-1934119442) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934120260) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119556) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119442) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934119936) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934119842) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119556) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119936) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before a run of two short blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934119696)
            ' This is the second single-line statement.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934119157)
            ' This is the short form again, with DecodeString(-1934119031) as its one varying
            ' line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934118967) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119031) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This short block pairs with the one above only in its position, since its one
            ' varying line, DecodeString(-1934119178), is not shared.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934119364) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934119178) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next two short blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122723)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122576)
            ' This short block has the single varying line DecodeString(-1934122994).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122940) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122994) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This second short block has DecodeString(-1934122118), and the block above shares
            ' none of its varying text.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122824) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122118) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This opening-fragment block has two middle lines and no inserted values.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934121996) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122053) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122419) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement separates the opening-fragment block from the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122466)
            ' This pair shares DecodeString(-1934122318). DecodeString(-1934121497) is this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934122252) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122318) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934121981) as its own
            ' fragment.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934121900) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934122318) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121981) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single statement comes between two pairs.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934121744)
            ' This pair shares DecodeString(-1934121205), and this block has
            ' DecodeString(-1934121345).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934121141) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121205) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121345) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above and uses DecodeString(-1934121313).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934121425) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121205) &
                Environment.NewLine & StringDecoder.DecodeString(-1934121313) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206641)
            ' This pair shares DecodeString(-1934206882). DecodeString(-1934206958) is this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206576) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206882) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206958) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934206791) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206781) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206882) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206791) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This opening-fragment block has the single middle line DecodeString(-1934206159).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206090) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206159) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This single-line statement comes before the pair whose shared line carries a str1
            ' and a str0 value.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206012)
            ' This block and the one at 521 place str1 then str0 on the same fragment line, so
            ' False comes before True in both.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934206404) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206216) & str1 & StringDecoder.DecodeString(-1934205671) & str0 & StringDecoder.DecodeString(-1934205500) &
                Environment.NewLine & StringDecoder.DecodeString(-1934205441) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Apart from the head, the sixth line, DecodeString(-1934205936), is the only
            ' difference from the block above. The line with the values is written out again here
            ' from str1 and str0 instead of being shared, so both copies must be changed together.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934205523) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934206216) & str1 & StringDecoder.DecodeString(-1934205671) & str0 & StringDecoder.DecodeString(-1934205500) &
                Environment.NewLine & StringDecoder.DecodeString(-1934205936) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement comes before the next opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934205746)
            ' This opening-fragment block has one middle line, DecodeString(-1934205140).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934205081) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934205140) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements follow the opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204941)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934205368)
            ' This pair shares DecodeString(-1934205230), with DecodeString(-1934208695) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934205422) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934205230) &
                Environment.NewLine & StringDecoder.DecodeString(-1934208695) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934208522) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934208711) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934205230) &
                Environment.NewLine & StringDecoder.DecodeString(-1934208522) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes before the pair that places the numbers 1 to 5
            ' between fragments.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934208602)
            ' Here the numbers 1 to 5 are each followed by a different fragment, unlike the list
            ' at 117, which repeats one separator. Each number is tied to the fragment that
            ' follows it. The block at 561 repeats this line exactly.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934208154) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934208224) & 1 & StringDecoder.DecodeString(-1934208504) & 2 & StringDecoder.DecodeString(-1934208369) & 3 & StringDecoder.DecodeString(-1934207714) & 4 & StringDecoder.DecodeString(-1934207520) & 5 & StringDecoder.DecodeString(-1934207886) &
                Environment.NewLine & StringDecoder.DecodeString(-1934207813) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block differs from the one above only in its head and in
            ' DecodeString(-1934207100). The numbers are Integer literals turned into text by &,
            ' so each comes out as a single digit with no sign or padding.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934207114) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934208224) & 1 & StringDecoder.DecodeString(-1934208504) & 2 & StringDecoder.DecodeString(-1934208369) & 3 & StringDecoder.DecodeString(-1934207714) & 4 & StringDecoder.DecodeString(-1934207520) & 5 & StringDecoder.DecodeString(-1934207886) &
                Environment.NewLine & StringDecoder.DecodeString(-1934207100) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' DecodeString(-1934207427) and DecodeString(-1934207255) are unique to this block,
            ' which has no partner and is followed by the block that takes the literal 8.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934207373) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934207427) &
                Environment.NewLine & StringDecoder.DecodeString(-1934207255) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' The literal 8 and one True value from str0 are inserted into this block, each
            ' between its own fragments.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934207324) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210709) & 8 & StringDecoder.DecodeString(-1934140497) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210761) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210567) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210678) & str0 & StringDecoder.DecodeString(-1934210654) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211007) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211056) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211037) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210827) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement follows the block that takes the literal 8.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934210887)
            ' This pair shares DecodeString(-1934210074). This block's own line is
            ' DecodeString(-1934210468).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934210086) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210074) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210468) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934210354) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934210550) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210074) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210354) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements separate the pairs.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934210372)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209585)
            ' This pair shares DecodeString(-1934209964), with DecodeString(-1934210009) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209642) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934209964) &
                Environment.NewLine & StringDecoder.DecodeString(-1934210009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934209206) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209900) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934209964) &
                Environment.NewLine & StringDecoder.DecodeString(-1934209206) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209221)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209467)
            ' This pair shares DecodeString(-1934209322), with DecodeString(-1934212841) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934209526) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934209322) &
                Environment.NewLine & StringDecoder.DecodeString(-1934212841) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934212695) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934212667) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934209322) &
                Environment.NewLine & StringDecoder.DecodeString(-1934212695) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Here three single-line statements run one after another, ahead of the block that
            ' lists 3, 4, 7 and 6.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934213017)
            ' This is the second of the three single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934212158)
            ' This is the third single-line statement, directly before the block with the number
            ' list.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934212365)
            ' The numbers 3, 4, 7 and 6 are written in this order, with the same separator and
            ' closing fragment as the list at 117.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934212420) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211769) & 3 & StringDecoder.DecodeString(-1934142888) & 4 & StringDecoder.DecodeString(-1934142888) & 7 & StringDecoder.DecodeString(-1934142888) & 6 & StringDecoder.DecodeString(-1934146381) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934211601), with DecodeString(-1934211886) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211807) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211601) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211886) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934211217) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211965) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211601) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211217) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement comes between the pair and the first of two opening-fragment
            ' blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211108)
            ' This opening-fragment block has one middle line, DecodeString(-1934211485).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211494) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934211485) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single statement sits between two opening-fragment blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211529)
            ' This second opening-fragment block, with DecodeString(-1934198424), is followed
            ' directly by a pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934211423) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198424) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934198274), with DecodeString(-1934198360) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934198480) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198274) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198360) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934198562) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934198759) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198274) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198562) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement separates the pairs.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934198641)
            ' This pair shares DecodeString(-1934197797), with DecodeString(-1934198190) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934197991) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197797) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198190) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934198025) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934198267) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197797) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198025) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934198106)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934197371)
            ' This pair shares DecodeString(-1934197738), with DecodeString(-1934197573) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934197686) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197738) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197573) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934196947) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934196887) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197738) &
                Environment.NewLine & StringDecoder.DecodeString(-1934196947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes between the pairs.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934196837)
            ' This pair shares DecodeString(-1934197015), with DecodeString(-1934200509) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934197193) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197015) &
                Environment.NewLine & StringDecoder.DecodeString(-1934200509) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934200338) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200526) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934197015) &
                Environment.NewLine & StringDecoder.DecodeString(-1934200338) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200751)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200673)
            ' This pair shares DecodeString(-1934199963), with DecodeString(-1934199917) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200665) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199963) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199917) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934200271) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200256) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199963) &
                Environment.NewLine & StringDecoder.DecodeString(-1934200271) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before an unpaired block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200082)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934199540)
            ' DecodeString(-1934199402) and DecodeString(-1934199686) are unique to this block. As
            ' with the earlier unpaired block, two short single-fragment blocks follow it.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934199338) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199402) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199686) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This short block has DecodeString(-1934199574) as its only varying line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934199766) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934199574) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This second short block has DecodeString(-1934198831), which it shares with no other
            ' block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934199015) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934198831) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Single-line statements, then an opening-fragment block, then a pair: this sequence
            ' recurs several times from here to the end of the script.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934199220)
            ' This is the second of the two single-line statements, ahead of the opening-fragment
            ' block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934202502)
            ' This opening-fragment block has one middle line, DecodeString(-1934202419).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934202622) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202419) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934202786), with DecodeString(-1934202744) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934202480) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202786) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202744) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934202078) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201991) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202786) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202078) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before an unpaired block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201965)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934202319)
            ' DecodeString(-1934202181) and DecodeString(-1934201489) occur only here. This
            ' unpaired block is again followed by two short blocks.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934202117) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934202181) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201489) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This short block has DecodeString(-1934201441) as its only varying line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201377) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201441) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This second short block has DecodeString(-1934201662), which is not shared with the
            ' block above.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201846) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201662) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934200975)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201223)
            ' This pair shares DecodeString(-1934201141), with DecodeString(-1934201173) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934201329) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201141) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201173) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934204464) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204647) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934201141) &
                Environment.NewLine & StringDecoder.DecodeString(-1934204464) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' The sequence of single-line statements, an opening-fragment block and then a pair
            ' starts again here.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204530)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204790)
            ' This opening-fragment block has one middle line, DecodeString(-1934204131).
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204078) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934204131) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934203935), with DecodeString(-1934204348) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204125) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934204348) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934204191) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934204363) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934204191) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203554)
            ' This pair shares DecodeString(-1934203777), with DecodeString(-1934203689) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203471) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203777) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203689) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934203021) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203772) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203777) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203021) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements come before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203104)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203381)
            ' This pair shares DecodeString(-1934203240), with DecodeString(-1934222911) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934203170) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203240) &
                Environment.NewLine & StringDecoder.DecodeString(-1934222911) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934223259) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222916) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934203240) &
                Environment.NewLine & StringDecoder.DecodeString(-1934223259) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two single-line statements lead into an opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934223152)
            ' This is the second of the two single-line statements.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222579)
            ' This opening-fragment block has one middle line, DecodeString(-1934222361). Two
            ' short blocks follow it instead of a pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222384) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934222361) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This short block has DecodeString(-1934222742) as its only varying line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222432) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934222742) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This second short block has DecodeString(-1934222682), with no varying fragment in
            ' common with the one above.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222620) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934222682) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement comes before the next opening-fragment block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934221872)
            ' This opening-fragment block has one middle line, DecodeString(-1934222097), and a
            ' pair follows it.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934222298) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934222097) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934221558), with DecodeString(-1934221340) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934221490) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934221558) &
                Environment.NewLine & StringDecoder.DecodeString(-1934221340) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934221822) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934221742) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934221558) &
                Environment.NewLine & StringDecoder.DecodeString(-1934221822) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934221584)
            ' This pair shares DecodeString(-1934225096), with DecodeString(-1934225015) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225030) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225096) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225015) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934225358) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225338) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225096) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225358) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement comes before an opening-fragment block with two middle
            ' lines.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225181)
            ' This opening-fragment block has two middle lines, DecodeString(-1934224440) and
            ' DecodeString(-1934224495), and no inserted values.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934224639) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224440) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224495) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair shares DecodeString(-1934224796), with DecodeString(-1934224674) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934224474) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224796) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224674) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934224060) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934224753) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224796) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224060) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement separates the pairs.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934224075)
            ' This pair shares DecodeString(-1934224330), with DecodeString(-1934223509) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934224266) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224330) &
                Environment.NewLine & StringDecoder.DecodeString(-1934223509) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934223479) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934223397) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934224330) &
                Environment.NewLine & StringDecoder.DecodeString(-1934223479) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' One single-line statement comes before the next pair.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934223751)
            ' This pair shares DecodeString(-1934227123), with DecodeString(-1934227071) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934223731) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934227123) &
                Environment.NewLine & StringDecoder.DecodeString(-1934227071) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934227417) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934227343) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934227123) &
                Environment.NewLine & StringDecoder.DecodeString(-1934227417) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single-line statement comes before the last opening-fragment block of the script.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934227305)
            ' This opening-fragment block has eight middle lines, none of which carries an
            ' inserted value. The other eight-line block of this shape takes the literal 8 and a
            ' str0 value.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934226852) &
                Environment.NewLine & StringDecoder.DecodeString(-1934105947) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226843) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226748) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226811) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226107) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226171) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225977) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225991) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This pair has three varying lines instead of two. DecodeString(-1934226425) and
            ' DecodeString(-1934226269) come first in both blocks, and only the third,
            ' DecodeString(-1934225659), belongs to this block.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934226309) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226425) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226269) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225659) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the three-line block above, with DecodeString(-1934225834) in
            ' place of DecodeString(-1934225659). The two shared lines come in the same order as
            ' in the block above.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225421) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226425) &
                Environment.NewLine & StringDecoder.DecodeString(-1934226269) &
                Environment.NewLine & StringDecoder.DecodeString(-1934225834) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' Two-line pairs resume after this single-line statement.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225916)
            ' This pair shares DecodeString(-1934229130), with DecodeString(-1934229052) as this
            ' block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934225752) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934229130) &
                Environment.NewLine & StringDecoder.DecodeString(-1934229052) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934229407) as its own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934229067) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934229130) &
                Environment.NewLine & StringDecoder.DecodeString(-1934229407) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' A single statement comes before the last pair of the script.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934229282)
            ' This last common-shape pair shares DecodeString(-1934228684).
            ' DecodeString(-1934228901) is this block's own line.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228618) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934228684) &
                Environment.NewLine & StringDecoder.DecodeString(-1934228901) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' This block partners the one above, with DecodeString(-1934228742) as its own line.
            ' The statement that takes the three color values comes next.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228984) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104935) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104950) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104903) &
                Environment.NewLine & StringDecoder.DecodeString(-1934228684) &
                Environment.NewLine & StringDecoder.DecodeString(-1934228742) &
                Environment.NewLine & StringDecoder.DecodeString(-1934125009) &
                Environment.NewLine & StringDecoder.DecodeString(-1934104719)
            ' ToArgb returns a signed 32-bit Integer, so any color with an alpha of 128 or more is
            ' written as a negative number. Opaque blue (A=255, R=0, G=0, B=255, hex FF0000FF) is
            ' written as -16776961, and opaque white as -1. Code that reads these values back has
            ' to rebuild the color with Color.FromArgb on the Integer, not parse them as unsigned
            ' hex. The three values are read from oPrintColorTitle, oPrintColorHeader and
            ' oPrintColorHeaderBack as they are when the script is built.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228821) & oPrintColorTitle.ToArgb() &
                StringDecoder.DecodeString(-1934228067) & oPrintColorHeader.ToArgb() &
                StringDecoder.DecodeString(-1934228046) & oPrintColorHeaderBack.ToArgb() &
                StringDecoder.DecodeString(-1934228406)
            ' This is one of two single-line statements that sit between the color statement and
            ' the final statement, which takes four values.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228362)
            ' This is the second of those statements. Nothing is appended after the four-value
            ' statement that follows.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228438)
            ' Four False values from str1, each after its own fragment. This is the last statement
            ' appended before the script is run.
            stSQL = stSQL & Environment.NewLine & StringDecoder.DecodeString(-1934228313) & str1 &
                StringDecoder.DecodeString(-1934227660) & str1 &
                StringDecoder.DecodeString(-1934227557) & str1 &
                StringDecoder.DecodeString(-1934227904) & str1 &
                StringDecoder.DecodeString(-1934227928)

            ' ExecuteBuildDataBase receives the whole script and oConnection, which already points
            ' at the new file. Its Boolean result alone decides whether this method returns True.
            If ExecuteBuildDataBase(stSQL, oConnection) Then
                ' IsBusy is read again here and not saved from the start of the method, so each
                ' reporting point follows the worker's state at the moment it is reached.
                If _loginWorker.IsBusy Then
                    ' Success is logged but not displayed, since element 0 is empty, just as the
                    ' direct branch only calls WriteLog.
                    _loginWorker.ReportProgress(eWpg.Msg, New Object() {String.Empty, StringDecoder.DecodeString(-1934227781), Nothing, Nothing})
                Else
                    'Log message table create okay.
                    WriteLog(StringDecoder.DecodeString(-1934102684), StringDecoder.DecodeString(-1934227781))
                End If

                ' This is the only place that returns True; every other path returns False. If a
                ' file was deleted above, no later False path restores it.
                Return True
            End If

            ' A False result from ExecuteBuildDataBase displays stErrorSQLQuery and logs
            ' DecodeString(-1934105607), the same log text used when the old file could not be
            ' removed. Unlike the Catch block, it does not pass LoginStatus.Err and does not call
            ' Check.
            If _loginWorker.IsBusy Then
                ' The displayed text, stErrorSQLQuery, is the same one the Catch block shows. The
                ' display alone therefore does not tell a False result from an exception; only the
                ' logged text and the status element differ.
                _loginWorker.ReportProgress(eWpg.Msg, New Object() {oRM.GetString("stErrorSQLQuery"), StringDecoder.DecodeString(-1934105607), Nothing, Nothing})
            Else
                'Log message table create error.
                DisplayLog(oRM.GetString("stErrorSQLQuery"))
                ' Nothing on this path deletes or closes the new file, and nothing resets
                ' oConnection. Whatever ExecuteBuildDataBase left on disk stays there after False
                ' is returned.
                WriteLog(StringDecoder.DecodeString(-1934102684), StringDecoder.DecodeString(-1934105607))
            End If

            ' This line is reached only when ExecuteBuildDataBase returns False. An exception
            ' during the script run goes to the Catch block instead and skips both the report
            ' above and this Return.
            Return False

        Catch ex As Exception
            'Log message error.
            If _loginWorker.IsBusy Then
                ' Any exception in the method ends here, from the delete, the dialog, the path
                ' handling or the script run. The worker message carries LoginStatus.Err as
                ' element 2, while the direct branch passes the same status to Check.
                _loginWorker.ReportProgress(eWpg.Msg, New Object() {oRM.GetString("stErrorSQLQuery"), ex.Message & Environment.NewLine & ex.StackTrace, LoginStatus.Err, Nothing})
            Else
                ' In the direct branch, the display, the log entry and the status change happen in
                ' that order. The worker branch hands all three to a single report.
                DisplayLog(oRM.GetString("stErrorSQLQuery"))
                ' The log gets ex.Message and ex.StackTrace joined by a line break; the display
                ' gets only the stErrorSQLQuery resource text.
                WriteLog(StringDecoder.DecodeString(-1934102684), ex.Message & Environment.NewLine & ex.StackTrace)
                ' Only the exception path changes the login status. The decline path, the failed
                ' removal and a False script result all return False without calling
                ' LoginStatusChanged.
                LoginStatusChanged(LoginStatus.Err)
            End If

            ' The exception is not rethrown, so the caller sees only False.
            Return False
        End Try

    End Function

#End Region

End Class
