' Members used by the holder plug-in (035_SelectHolder) only.
Partial Public Module BddMod

    ''' <summary>
    ''' True when the holders' passwords are kept in the secure form (Get_EncryptPassword) and their names crypted
    ''' with it. A database of this program is made so; an older one sets it False to have the holder panel convert
    ''' its holders once (SelectHolder.HolderSelectForm2.LoadSelectHolder).
    ''' </summary>
    Public bUseSecureCryptage As Boolean = True

End Module
