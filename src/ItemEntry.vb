''' <summary>
''' Pairs a caption with an integer that only the constructor sets; getId returns that integer and
''' getCaption the caption, with no validation.
''' </summary>
Friend Class ItemEntry

    ' funciones get / set
    Private iValue As Integer
    Private sCaption As String


    Friend Sub New(ByVal psCaption As String, ByVal piValue As Integer)
        iValue = piValue
        sCaption = psCaption
    End Sub

    Public ReadOnly Property getId() As Integer
        Get
            getId = iValue
        End Get
    End Property

    Public ReadOnly Property getCaption() As String
        Get
            getCaption = sCaption
        End Get
    End Property

End Class
