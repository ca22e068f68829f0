' Applies edits made in the row panel to the selected facade row in FassadeDB. It handles three
' flag-driven changes in order: element type, vertical size and horizontal division. The row index
' comes from lesePanelZeile and is clamped to the last row. A height change gathers neighbouring
' fields via addFeldzuListen into Positivliste and Negativliste and resizes the two groups by
' opposite amounts. A division change collapses the row's members onto its first one and re-splits
' it with teileFeldH, and each applied change sets regen.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


#Region "Deklarationen"

#End Region


    Public Sub aendernZeilemitListen()
        'aendern der kompletten Zeile ( Aenderungen per Tastatur oder Listenauswahl)
        Dim Nummer, ji As Integer
        Dim Groesse As Double
        Dim Groesse1 As Double

        'Punktobjekt ------------
        Dim Position As New Punkt
        Position.x = 0
        Position.y = 0
        '----------------------------------------------

        Dim Richtung As Richtung


        Dim FeldTemp As New Feld
        FeldTemp = lesePanelZeile()
        Dim i As Fix

        Dim PosV As Integer = FeldTemp.PositionV
        ' Rows are indexed from 0, so a panel position past Z.Count - 1 is pulled back to the last
        ' row; with 4 rows a PositionV of 6 becomes 3.
        If FassadeDB.Z.Count - 1 < FeldTemp.PositionV Then
            FeldTemp.PositionV = FassadeDB.Z.Count - 1
            PosV = FeldTemp.PositionV
        End If

        If ETypgeaendert Then
            ' Every element in drwAktElements gets the new type, and the row's own elementtyp is
            ' set to the same value on each pass.
            For ji = 0 To drwAktElements.Count - 1
                Nummer = (drwAktElements(ji))
                aendereETyp(Nummer, ETyp)
                FassadeDB.Z(PosV).elementtyp = ETyp
            Next
            'Zeilenlisten sollten feld(n).elementtyp schon alle geholt haben
        End If

        If GroesseVgeaendert Then
            ' Only a real change to a positive height is applied; otherwise the flag is cleared
            ' and no field moves.
            If Not ZGroesseV = FassadeDB.Z(PosV).GroesseV And ZGroesseV > 0 Then
                Groesse = ZGroesseV - FassadeDB.Z(PosV).GroesseV
                i = ZFix
                Positivliste.Clear()
                Negativliste.Clear()
                ' A row touching the facade bottom (y = 0) is fixed at U with V = 1, and a row
                ' reaching the facade top is fixed at O with V = -1. The top test runs second, so
                ' a row spanning the whole facade ends up fixed at O; if neither test matches, the
                ' flags copied from ZFix stay as they were.
                If FassadeDB.Z(PosV).pkt(0).y = 0 Then
                    i.U = True
                    i.O = False
                End If
                If FassadeDB.Z(PosV).pkt(3).y = FassadeDB.f.Pkt(3).y Then
                    i.O = True
                    i.U = False
                End If

                If i.U Then
                    Richtung.V = 1
                    Richtung.H = 0
                End If
                If i.O Then
                    Richtung.V = -1
                    Richtung.H = 0
                End If

                For ji = 0 To FassadeDB.Z(PosV).member.count - 1
                    addFeldzuListen(FassadeDB, FassadeDB.Z(PosV).member(ji), Richtung)
                Next

                ' The change is capped so no field loses more than its height: Positivliste fields
                ' limit shrinking and Negativliste fields limit growing. For example, ZGroesseV
                ' 120 against 100 gives 20, and a Negativliste field of height 15 lowers it to 15.
                If Groesse < 0 Then
                    For ji = 0 To Positivliste.Count - 1
                        If Math.Abs(Groesse) > FassadeDB.E(Positivliste(ji)).groesseV Then
                            Groesse = -FassadeDB.E(Positivliste(ji)).groesseV
                        End If
                    Next
                End If
                If Groesse > 0 Then
                    For ji = 0 To Negativliste.Count - 1
                        If Math.Abs(Groesse) > FassadeDB.E(Negativliste(ji)).groesseV Then
                            Groesse = FassadeDB.E(Negativliste(ji)).groesseV
                        End If
                    Next
                End If


                ' Positivliste fields take the change with fix i, then Negativliste fields take
                ' the opposite change with the inverted fix, so with 15 one group gains 15 and the
                ' other loses 15.
                For ji = 0 To Positivliste.Count - 1
                    Groesse1 = FassadeDB.E(Positivliste(ji)).groessev + Groesse
                    setzeFeldGroesseVinDB(FassadeDB, Positivliste(ji), Groesse1, i)

                Next

                i = negiereFix(i)
                Groesse = -Groesse
                For ji = 0 To Negativliste.Count - 1
                    Groesse1 = FassadeDB.E(Negativliste(ji)).groessev + Groesse
                    setzeFeldGroesseVinDB(FassadeDB, Negativliste(ji), Groesse1, i)
                Next

                ' Clearing this flag skips the division branch below in the same call after a
                ' height change.
                TeilungHgeaendert = False
                regen = True
            Else
                GroesseVgeaendert = False
            End If
        End If

        If TeilungHgeaendert Then
            'Test ob zeile eine Teilung in H vertraegt

            Dim teiltgut As Boolean = True
            ' Any member whose elementu or elemento is -2 blocks the division, and the first such
            ' member ends the search.
            For ji = 0 To FassadeDB.Z(PosV).member.count - 1
                Nummer = FassadeDB.Z(PosV).member(ji)
                If FassadeDB.E(Nummer).elementu = -2 Then
                    teiltgut = False
                    Exit For
                End If
                If FassadeDB.E(Nummer).elemento = -2 Then
                    teiltgut = False
                    Exit For
                End If
            Next

            If Not ZTeilungH = FassadeDB.Z(PosV).teilungh And teiltgut Then

                For ji = 0 To FassadeDB.Z(PosV).member.count - 1
                    Nummer = FassadeDB.Z(PosV).member(ji)

                    ' The first member is reset to the full row outline and sizes, and every other
                    ' member collapses onto the edge from pkt(1) to pkt(2) with zero sizes before
                    ' teileFeldH splits the first one.
                    If ji = 0 Then
                        FassadeDB.E(Nummer).pkt(0) = FassadeDB.Z(PosV).pkt(0)
                        FassadeDB.E(Nummer).pkt(1) = FassadeDB.Z(PosV).pkt(1)
                        FassadeDB.E(Nummer).pkt(2) = FassadeDB.Z(PosV).pkt(2)
                        FassadeDB.E(Nummer).pkt(3) = FassadeDB.Z(PosV).pkt(3)
                        FassadeDB.E(Nummer).groesseH = FassadeDB.Z(PosV).groesseH
                        FassadeDB.E(Nummer).groessev = FassadeDB.Z(PosV).groessev

                    Else
                        FassadeDB.E(Nummer).pkt(0) = FassadeDB.Z(PosV).pkt(1)
                        FassadeDB.E(Nummer).pkt(1) = FassadeDB.Z(PosV).pkt(1)
                        FassadeDB.E(Nummer).pkt(2) = FassadeDB.Z(PosV).pkt(2)
                        FassadeDB.E(Nummer).pkt(3) = FassadeDB.Z(PosV).pkt(2)
                        FassadeDB.E(Nummer).groesseH = 0
                        FassadeDB.E(Nummer).groessev = 0
                    End If
                Next
                Nummer = FassadeDB.Z(PosV).member(0)
                teileFeldH(FassadeDB, Nummer, ZTeilungH)
                FassadeDB.Z(PosV).teilungh = ZTeilungH

                regen = True
            Else
                TeilungHgeaendert = False
            End If
        End If
    End Sub

End Class
