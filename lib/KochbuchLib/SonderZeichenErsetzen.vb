''' <summary>
''' Special characters typed as plain text: SonderS(i) is replaced by SonderZ(i), in this order
''' (ViewHelper.ReplaceTextboxZeichen does it while the user types).
''' </summary>
''' <remarks>
''' Rules for the list:
''' - Every replacement is one character. ViewHelper moves the caret back by the length of the
'''   search string less one, so a longer replacement would leave the caret inside it (this is why
'''   "oC" to "°C" is not in the list: the caret would end up between "°" and "C").
''' - No replacement contains its own or a later search string, or the replacing would not end.
''' - The search strings are ordinal and case-sensitive and have no word boundaries, so only
'''   sequences that hardly occur otherwise in a recipe are listed. Fractions are replaced as soon
'''   as they are typed; "1 1/2" gives "1 ½". A number that merely contains one, like "11/2" or
'''   "1/25", changes as well ("1½", "½5") - replacing as-you-type cannot see the next character,
'''   and a search string with a blank or digit around it would need a replacement of more than
'''   one character.
''' </remarks>
Public Class SonderZeichenErsetzen

    ''' <summary>
    ''' The search strings.
    ''' </summary>
    Public Shared ReadOnly SonderS As String() = {
        "1/2", "1/4", "3/4",
        "+/-",
        "(c)", "(C)",
        "(r)", "(R)",
        "(tm)", "(TM)"}

    ''' <summary>
    ''' The replacements, one for each search string in SonderS.
    ''' </summary>
    Public Shared ReadOnly SonderZ As String() = {
        "½", "¼", "¾",
        "±",
        "©", "©",
        "®", "®",
        "™", "™"}

End Class
