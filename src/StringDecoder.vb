''' <summary>
''' The code's table of hidden strings. This file holds only the members that the code reads, each
''' left without a value: it decodes nothing and holds no text. What depends on them (the hash
''' names in ActivationForm, the password service's address and operation names) does not work.
''' </summary>
Friend NotInheritable Class StringDecoder

    Friend Shared ReadOnly DecodedText08 As String
    Friend Shared ReadOnly DecodedText09 As String
    Friend Shared ReadOnly DecodedText10 As String
    Friend Shared ReadOnly DecodedText11 As String
    Friend Shared ReadOnly DecodedText12 As String
    Friend Shared ReadOnly DecodedText13 As String
    Friend Shared ReadOnly DecodedText14 As String
    Friend Shared ReadOnly DecodedText15 As String
    Friend Shared ReadOnly DecodedText80 As String
    Friend Shared ReadOnly DecodedText81 As String
    Friend Shared ReadOnly DecodedText89 As String
    Friend Shared ReadOnly DecodedText93 As String

End Class
