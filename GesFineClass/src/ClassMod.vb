''' <summary>Helpers shared by the parts. Members are split by area into the ClassMod.*.vb files.</summary>
Partial Public Module ClassMod

End Module
