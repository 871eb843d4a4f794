''' <summary>The data layer of GesFine. Its members are split by area into the BddMod.*.vb files.</summary>
Partial Public Module BddMod

End Module
