Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>The settings of one lab: "Y"/"N" flags.</summary>
    Public Class LABParameterSettingDTO
        Public Property WorkListRequired As Char
        Public Property SCRequired As Char
    End Class
End Namespace
