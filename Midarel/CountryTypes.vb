''' <summary>
''' 仕向け地。
''' </summary>
Public Enum CountryTypes
    Japan = 0
    Japanese = 0
    AnotherCountry = 1
    USA = 2
    China = 3
End Enum
