''' <summary>
''' The default column settings of the account state grid (TGV_BuildTGVAccount, 12 columns), one entry a column:
''' visible;display index;width;minimum width;frozen. The narrow layout keeps the columns tight, the wide one gives
''' the name and the amounts more room. Name and currency stay frozen first.
''' </summary>
Public Module ColumnDefault

    Public ReadOnly StateAccountNarrow As String = "True;0;180;5;True|True;1;45;5;True|True;2;90;5;False|True;3;22;5;False|True;4;50;5;False|True;5;90;5;False|True;6;90;5;False|True;7;90;5;False|True;8;22;5;False|True;9;90;5;False|True;10;50;5;False|True;11;90;5;False"
    Public ReadOnly StateAccountWide As String = "True;0;260;5;True|True;1;50;5;True|True;2;120;5;False|True;3;22;5;False|True;4;60;5;False|True;5;120;5;False|True;6;120;5;False|True;7;140;5;False|True;8;22;5;False|True;9;120;5;False|True;10;60;5;False|True;11;140;5;False"

End Module
