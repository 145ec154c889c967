' Checks whether a string contains any character from a fixed set of punctuation and symbols. The
' set includes path separators, quotes, brackets, operators, "-", "_", "." and ",". Letters,
' digits and spaces never cause a True result.
Option Compare Text
Option Strict Off
Imports Microsoft.VisualBasic

Module modFunctions
    ''' <summary>
    ''' Starts False and sets True on any match. Every check runs even after a match, and the result
    ''' is the same either way. An empty string returns False. Because each test uses InStr, a
    ''' character anywhere in the input counts, and repeated characters change nothing.
    ''' </summary>
    Public Function BadChar(ByVal strIn As String) As Boolean
        BadChar = False
        If InStr(strIn, "\") > 0 Then BadChar = True
        If InStr(strIn, "/") > 0 Then BadChar = True
        If InStr(strIn, ":") > 0 Then BadChar = True
        If InStr(strIn, ";") > 0 Then BadChar = True
        If InStr(strIn, "*") > 0 Then BadChar = True
        If InStr(strIn, "?") > 0 Then BadChar = True
        ' Chr(34) is the double quote character.
        If InStr(strIn, Chr(34)) > 0 Then BadChar = True
        If InStr(strIn, ">") > 0 Then BadChar = True
        If InStr(strIn, "<") > 0 Then BadChar = True
        If InStr(strIn, "|") > 0 Then BadChar = True
        If InStr(strIn, "'") > 0 Then BadChar = True
        If InStr(strIn, "(") > 0 Then BadChar = True
        If InStr(strIn, ")") > 0 Then BadChar = True
        If InStr(strIn, "!") > 0 Then BadChar = True
        If InStr(strIn, "@") > 0 Then BadChar = True
        If InStr(strIn, "#") > 0 Then BadChar = True
        If InStr(strIn, "$") > 0 Then BadChar = True
        If InStr(strIn, "%") > 0 Then BadChar = True
        If InStr(strIn, "^") > 0 Then BadChar = True
        If InStr(strIn, "&") > 0 Then BadChar = True
        If InStr(strIn, "-") > 0 Then BadChar = True
        If InStr(strIn, "_") > 0 Then BadChar = True
        If InStr(strIn, "=") > 0 Then BadChar = True
        If InStr(strIn, "+") > 0 Then BadChar = True
        If InStr(strIn, "{") > 0 Then BadChar = True
        If InStr(strIn, "}") > 0 Then BadChar = True
        If InStr(strIn, "[") > 0 Then BadChar = True
        If InStr(strIn, "]") > 0 Then BadChar = True
        If InStr(strIn, ".") > 0 Then BadChar = True
        If InStr(strIn, ",") > 0 Then BadChar = True
        If InStr(strIn, "`") > 0 Then BadChar = True
        If InStr(strIn, "~") > 0 Then BadChar = True
    End Function
End Module
