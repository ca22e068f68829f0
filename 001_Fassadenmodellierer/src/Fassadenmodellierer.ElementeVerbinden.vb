' Keeps the facade's line elements and its column and row grid consistent. PktTyp classifies a
' point by how the horizontal and vertical elements of FassadeDB meet it, and returns a Richtung
' whose H and V parts record whether elements only end there, only start there, pass through it,
' or are absent. verbindeHElemente and verbindeVElemente use such a direction to merge an element
' of a passed Fassade with the element that continues it, and drop the absorbed one. aktSpaltenalt
' and aktZeilenalt rebuild the column list S and row list Z from the start positions of the
' elements in E, reusing stored fields as templates and writing each rebuilt field back through
' schreibSpaltetoDB or schreibZeiletoDB.
Imports System.Data.OleDb

Partial Public Class Fassadenmodellierer
 Inherits System.Windows.Forms.Form

#Region " Vom Designer generierter Code "

#End Region

#Region "Methoden zur Fassadenaktualisierung"

   '*** Beginn der semantischen Auswertung (Boolean Masken checken) ***
   Public Function PktTyp(ByVal Pkt As Punkt) As Richtung

       Dim i As Integer
       Dim Richtg As Richtung

       ' -2 means no element of that orientation touches the point, 1 means elements only end
       ' there, and -1 means elements only start there. 0 means one element starts and another
       ' ends there, or the point lies strictly inside an element; for example, a point where one
       ' horizontal element ends and the next begins yields H = 0.
       Richtg.H = -2
       Richtg.V = -2

       ' Once 0 is reached the result is final, so the loop exits. A second element ending at the
       ' same point leaves 1 unchanged.
       For i = 0 To FassadeDB.H.Count - 1
           If FassadeDB.H(i).Pkt(1).x = Pkt.x And FassadeDB.H(i).Pkt(1).y = Pkt.y Then
               If Richtg.H = -2 Then
                   Richtg.H = 1
               End If
               If Richtg.H = -1 Then
                   Richtg.H = 0
                   Exit For
               End If
           End If

           If FassadeDB.H(i).Pkt(0).x = Pkt.x And FassadeDB.H(i).Pkt(0).y = Pkt.y Then
               If Richtg.H = -2 Then
                   Richtg.H = -1
               End If
               If Richtg.H = 1 Then
                   Richtg.H = 0
                   Exit For
               End If
           End If

           ' This test assumes Pkt(0).x is below Pkt(1).x. A point strictly between them at the
           ' same y is passed through, so H becomes 0 whatever earlier matches found.
           If FassadeDB.H(i).Pkt(0).y = Pkt.y And FassadeDB.H(i).Pkt(0).x < Pkt.x And FassadeDB.H(i).Pkt(1).x > Pkt.x Then
               Richtg.H = 0
               Exit For
           End If

       Next

       ' The same classification applies to vertical elements, comparing y along a common x.
       For i = 0 To FassadeDB.V.Count - 1
           If FassadeDB.V(i).Pkt(1).x = Pkt.x And FassadeDB.V(i).Pkt(1).y = Pkt.y Then
               If Richtg.V = -2 Then
                   Richtg.V = 1
               End If
               If Richtg.V = -1 Then
                   Richtg.V = 0
                   Exit For
               End If
           End If

           If FassadeDB.V(i).Pkt(0).x = Pkt.x And FassadeDB.V(i).Pkt(0).y = Pkt.y Then
               If Richtg.V = -2 Then
                   Richtg.V = -1
               End If
               If Richtg.V = 1 Then
                   Richtg.V = 0
                   Exit For
               End If
           End If

           If FassadeDB.V(i).Pkt(0).x = Pkt.x And FassadeDB.V(i).Pkt(0).y < Pkt.y And FassadeDB.V(i).Pkt(1).y > Pkt.y Then
               Richtg.V = 0
               Exit For
           End If

       Next

       Return Richtg

   End Function

   '*** Beginn der Fassadenaktualisierung: Vermerge zweier Elemente ***
   Public Sub verbindeHElemente(ByRef temp1 As Fassade, ByVal h As Integer, ByVal Richtg As Richtung, ByRef erfolg As Boolean)

       Dim L As Double
       Dim j As Integer
       Dim p1 As Punkt = New Punkt()
       Dim p2 As Punkt = New Punkt()
       Dim Element As Element = New Element()

       ' Element is the one to grow. p1 and p2 are its start and end points, read before any
       ' change, so the search below matches against the original ends.
       Element = temp1.H(h)
       p1 = Element.Pkt(0)
       p2 = Element.Pkt(1)


       ' H = -1 means the element starts at the point, so its partner is an element whose end
       ' equals p1, and the partner's start becomes the new start. Example: h from x 2 to 5
       ' (Laenge 3) and a partner from 0 to 2 (Laenge 2) give one element from 0 to 5 with Laenge
       ' 5.
       If Richtg.H = -1 Then

           For j = 0 To temp1.H.Count - 1
               If p1.x = temp1.H(j).pkt(1).x And p1.y = temp1.H(j).pkt(1).y Then
                   erfolg = True
                   Exit For
               End If
           Next

           ' A For loop that runs to completion leaves j at Count, so j past the last index means
           ' no partner was found. erfolg is then False and nothing is changed.
           If j > temp1.H.Count - 1 Then
               erfolg = False
               Exit Sub
           End If


           L = temp1.H(j).Laenge
           Element.Pkt(0).x = temp1.H(j).pkt(0).x
           Element.Laenge = Element.Laenge + L
           ' Removing the absorbed partner shifts every later index in temp1.H down by one.
           temp1.H.RemoveAt(j)

       End If

       ' H = 1 is the mirror case: the partner starts at p2, and its end becomes the new end. With
       ' H of 0 or -2 neither branch runs, and erfolg keeps the caller's value.
       If Richtg.H = 1 Then

           For j = 0 To temp1.H.Count - 1
               If p2.x = temp1.H(j).pkt(0).x And p2.y = temp1.H(j).pkt(0).y Then
                   erfolg = True
                   Exit For
               End If
           Next

           If j > temp1.H.Count - 1 Then
               erfolg = False
               Exit Sub
           End If

           L = temp1.H(j).Laenge
           Element.Pkt(1).x = temp1.H(j).pkt(1).x
           Element.Laenge = Element.Laenge + L
           temp1.H.RemoveAt(j)

       End If
   End Sub

   '*** Beginn der Fassadenaktualisierung: Vermerge zweier Elemente ***
   Public Sub verbindeVElemente(ByRef temp1 As Fassade, ByVal v As Integer, ByVal Richtg As Richtung, ByRef erfolg As Boolean)

       Dim L As Double
       Dim j As Integer
       Dim p1 As Punkt = New Punkt()
       Dim p2 As Punkt = New Punkt()
       Dim Element As Element = New Element()

       ' This is the vertical counterpart of verbindeHElemente: partners are matched on both
       ' coordinates, but only y is extended, and Laenge adds up the same way.
       Element = temp1.V(v)
       p1 = Element.Pkt(0)
       p2 = Element.Pkt(1)


       If Richtg.V = -1 Then

           For j = 0 To temp1.V.Count - 1
               If p1.x = temp1.V(j).pkt(1).x And p1.y = temp1.V(j).pkt(1).y Then
                   erfolg = True
                   Exit For
               End If
           Next

           ' This is the same not-found test as in the horizontal case: j equals Count after an
           ' unbroken loop.
           If j > temp1.V.Count - 1 Then
               erfolg = False
               Exit Sub
           End If

           L = temp1.V(j).Laenge
           Element.Pkt(0).y = temp1.V(j).pkt(0).y
           Element.Laenge = Element.Laenge + L
           temp1.V.RemoveAt(j)

       End If

       If Richtg.V = 1 Then

           For j = 0 To temp1.V.Count - 1
               If p2.x = temp1.V(j).pkt(0).x And p2.y = temp1.V(j).pkt(0).y Then
                   erfolg = True
                   Exit For
               End If
           Next

           If j > temp1.V.Count - 1 Then
               erfolg = False
               Exit Sub
           End If

           L = temp1.V(j).Laenge
           Element.Pkt(1).y = temp1.V(j).pkt(1).y
           Element.Laenge = Element.Laenge + L
           temp1.V.RemoveAt(j)

       End If
   End Sub

   '*** Beginn der Spaltenaktualisierung ***
   Public Sub aktSpaltenalt(ByRef temp1 As Fassade)

       Dim pa2 As Punkt
       Dim i, j, p As Integer
       Dim SpaltenPos As Double
       Dim SpaltenFeld As Feld = New Feld()
       Dim Feld As Feld

       Dim vorhanden As Boolean
       Dim pruefSpalten As ArrayList = New ArrayList
       Dim Feld1 As Feld = New Feld()
       Dim Feld2 As Feld = New Feld()
       Dim Pkte() As Punkt
       Dim p1 As Punkt
       Dim br As Double
       p1 = New Punkt()
       vorhanden = False
       ' The left edge 0.0 is always a column boundary. It is seeded first, so an element starting
       ' at 0 is not added twice.
       SpaltenPos = 0.0
       pruefSpalten.Add(SpaltenPos)

       'pruefe ob Positionen der Elemente bereits vorhanden sind: Spalten
       For i = 0 To temp1.E.Count - 1
           ' Each element's start x is a candidate boundary. The GoTo skips the Add when the value
           ' is already listed, so each x appears once.
           SpaltenPos = temp1.E(i).pkt(0).x

           For j = 0 To pruefSpalten.Count - 1
               If SpaltenPos = pruefSpalten(j) Then
                   vorhanden = True

                   GoTo naechsteSpalte
               End If
           Next


           pruefSpalten.Add(SpaltenPos)
naechsteSpalte:
       Next

       ' The facade's pkt(1).x closes the last column and is added without the duplicate check.
       ' Sorting ascending then makes each pair of neighbouring entries bound one column. Example:
       ' element starts at 0, 1.2 and 2.5 with an edge at 4.0 give three columns of width 1.2, 1.3
       ' and 1.5.
       SpaltenPos = temp1.f.pkt(1).x
       pruefSpalten.Add(SpaltenPos)
       pruefSpalten.Sort()
       p1.x = 0.0
       p1.y = 0.0


       For i = 0 To pruefSpalten.Count - 2
           ' Column i takes the stored field S(i) as its template. When there are more boundaries
           ' than stored columns, the last stored column is copied instead. Only the copy is
           ' changed until schreibSpaltetoDB receives it.
           If i <= temp1.S.Count - 1 Then
               Feld = temp1.S(i)
               Feld1 = New Feld()
               Feld1 = kopiereFeld(Feld)
           End If

           If i > temp1.S.Count - 1 Then
               Feld = temp1.S(temp1.S.Count - 1)
               Feld1 = New Feld()
               Feld1 = kopiereFeld(Feld)
           End If

           ' The column starts at (x, 0), and SetPoints derives its points from this origin and
           ' the new width. Members are cleared, so each rewritten column starts with none.
           p1.x = pruefSpalten(i)
           br = pruefSpalten(i + 1) - pruefSpalten(i)
           Feld1.GroesseH = br
           Feld1.PositionH = i
           Pkte = SetPoints(Feld1, p1)
           Feld1.pkt = Pkte

           Feld1.member.Clear()

           schreibSpaltetoDB(temp1, i, Feld1)

       Next

       ' After the loop, i equals the number of columns built, and stored columns from index i on
       ' are surplus. Removing at index i repeatedly deletes all of them, because the loop bound
       ' is fixed when the loop starts.
       If i <= temp1.S.Count - 1 Then

           For j = i To temp1.S.Count - 1

               temp1.S.RemoveAt(i)
           Next

       End If

       ' TeilungH records the column count, for example 3 in the example above.
       temp1.f.TeilungH = i

   End Sub

   '*** Beginn der Zeilenaktualisierung ***
   Public Sub aktZeilenalt(ByRef temp1 As Fassade)

       Dim pa2 As Punkt
       Dim i, j, p As Integer
       Dim ZeilenPos As Double
       Dim ZeilenFeld As Feld = New Feld()

       Dim vorhanden As Boolean
       Dim pruefZeilen As ArrayList = New ArrayList
       Dim Feld As Feld
       Dim Feld1 As Feld = New Feld()
       Dim Feld2 As Feld = New Feld()
       Dim Pkte() As Punkt
       Dim p1 As Punkt
       Dim he As Double
       p1 = New Punkt()
       vorhanden = False
       ZeilenPos = 0.0
       ' Rows mirror the column rebuild. The boundaries are 0.0, each element's start y and the
       ' facade's pkt(3).y, sorted ascending; heights go into GroesseV and indices into PositionV.
       pruefZeilen.Add(ZeilenPos)

       'pruefe ob Positionen der Elemente bereits vorhanden sind: Zeilen
       For i = 0 To temp1.E.Count - 1
           ZeilenPos = temp1.E(i).pkt(0).y

           For j = 0 To pruefZeilen.Count - 1
               If ZeilenPos = pruefZeilen(j) Then
                   vorhanden = True
                   GoTo naechsteZeile
               End If
           Next

           pruefZeilen.Add(ZeilenPos)
naechsteZeile:
       Next

       ZeilenPos = temp1.f.pkt(3).y
       pruefZeilen.Add(ZeilenPos)
       pruefZeilen.Sort()
       p1.x = 0.0
       p1.y = 0.0

       For i = 0 To pruefZeilen.Count - 2

           If i <= temp1.Z.Count - 1 Then
               Feld = temp1.Z(i)
               Feld1 = New Feld()
               Feld1 = kopiereFeld(Feld)
           End If

           If i > temp1.Z.Count - 1 Then
               Feld = temp1.Z(temp1.Z.Count - 1)
               Feld1 = New Feld()
               Feld1 = kopiereFeld(Feld)
           End If

           ' Each row origin is (0, y), because p1.x stays 0.
           p1.y = pruefZeilen(i)
           he = pruefZeilen(i + 1) - pruefZeilen(i)
           Feld1.GroesseV = he
           Feld1.PositionV = i
           Pkte = SetPoints(Feld1, p1)
           Feld1.pkt = Pkte

           Feld1.member.Clear()

           schreibZeiletoDB(temp1, i, Feld1)

       Next

       ' Stored rows beyond the i rows built are removed, and TeilungV receives the row count.
       If i <= temp1.Z.Count - 1 Then
           For j = i To temp1.Z.Count - 1
               temp1.Z.RemoveAt(i)
           Next
       End If


       temp1.f.TeilungV = i

   End Sub

#End Region

End Class
