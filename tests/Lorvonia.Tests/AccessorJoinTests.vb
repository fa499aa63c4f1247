''' <summary>
''' Checks that each TTValueType_Accessor member equals its TTValueType member and that the accessor
''' shadows TTValueType itself.
''' </summary>
Public Class AccessorJoinTests
    <Fact>
    Public Sub EnumAccessorReachesTheLibraryEnum()
        Assert.Equal(TTValueType.Correct, TTValueType_Accessor.Correct)
        Assert.Equal(TTValueType.Incorrect, TTValueType_Accessor.Incorrect)
        Assert.Equal(TTValueType.NoValue, TTValueType_Accessor.NoValue)
        Assert.Equal(GetType(TTValueType), TTValueType_Accessor.ShadowedType.ReferencedType)
    End Sub
End Class
