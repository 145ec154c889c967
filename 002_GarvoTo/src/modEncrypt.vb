Option Compare Text

Module modEncrypt
''' <summary>
''' Shifts each character code by an amount set by the password, with a shift pattern that repeats
''' every six characters; DeCrypt applies the opposite shifts.
''' </summary>
Function Crypt(ByVal texti As String, ByVal salasana As String) As String
On Error Resume Next
Dim asci_talteen, lopussa, des, i, j, lyhyt
For i = 1 To Len(salasana)
asci_talteen = Asc(Mid$(salasana, i, 1))
lopussa = lopussa + asci_talteen
Next i

' The key is the sum of the password's character codes divided by 60, rounded down; for example, a
' sum of 294 gives 294*0.1/6 = 4.9, so the key is 4.
lopussa = Int(lopussa * 0.1 / 6)
salasana = lopussa
j = 0
For i = 1 To Len(texti)
asci_talteen = Asc(Mid$(texti, i, 1))
j = j + 1
If j = 6 Then
j = 0
End If
lopussa = 0
If j = 0 Then lopussa = asci_talteen - (CDbl(salasana) - 2)
If j = 1 Then lopussa = (asci_talteen + (CDbl(salasana) - 5))
If j = 2 Then lopussa = (asci_talteen - (CDbl(salasana) - 4))
If j = 3 Then lopussa =  asci_talteen + (CDbl(salasana) - 2)
If j = 4 Then lopussa = (asci_talteen - (CDbl(salasana) - 3))
If j = 5 Then lopussa = (asci_talteen + (CDbl(salasana) - 5))
             
' Adding j varies the shift further; j is the position in the cycle, 1 to 5 and then 0 for every
' sixth character. DeCrypt subtracts it.
lopussa = lopussa + j
' Under On Error Resume Next, a code that Chr rejects skips this line, so that character is
' dropped.
des = des & Chr(lopussa)
Next i
Crypt = des
End Function
Function DeCrypt(ByVal texti As String, ByVal salasana As String) As String
On Error Resume Next
Dim asci_talteen, lopussa, des, i, j, lyhyt
For i = 1 To Len(salasana)
asci_talteen = Asc(Mid$(salasana, i, 1))
lopussa = lopussa + asci_talteen
Next i

lopussa = Int(lopussa * 0.1 / 6)
salasana = lopussa
j = 0
For i = 1 To Len(texti)
asci_talteen = Asc(Mid$(texti, i, 1))
j = j + 1
If j = 6 Then
j = 0
End If
lopussa = 0
If j = 0 Then lopussa = asci_talteen + (CDbl(salasana) - 2)
If j = 1 Then lopussa = (asci_talteen - (CDbl(salasana) - 5))
If j = 2 Then lopussa = (asci_talteen + (CDbl(salasana) - 4))
If j = 3 Then lopussa = asci_talteen - (CDbl(salasana) - 2)
If j = 4 Then lopussa = (asci_talteen + (CDbl(salasana) - 3))
If j = 5 Then lopussa = (asci_talteen - (CDbl(salasana) - 5))
lopussa = lopussa - j
des = des & Chr(lopussa)
Next i
DeCrypt = des
End Function
End Module
