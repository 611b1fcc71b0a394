''' <summary>
''' A TextBox that joins its parent form's shared operations: saving and loading through a
''' J_Verwaltung, remembering and restoring a snapshot, resetting to a default, and detecting
''' changes. Each operation runs only when its matching flag is set. Loading and the load-time
''' change check are also governed by the Speichern flag. Multiline text is stored as one value per
''' line under the keys "Text0", "Text1" and so on. Single-line text is stored under an empty key.
''' Saving and loading first raise a cancelable event, and a completed load then raises
''' NachLadeKomponente.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(J_TextBox), "J_TextBox.bmp")> _
Public Class J_TextBox
    Inherits TextBox
    Implements J_Objekt

    Private blnUebersetzen As Boolean = True
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True

    Private strStandardWert As String = ""
    ''' <summary>
    ''' Holds the snapshot taken by MerkeAktuelleWerte. It is used by SetzeGemerkteWerte and
    ''' EinstellungWurdeGeaendert.
    ''' </summary>
    Private strMerker As String = ""


    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente


    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), System.ComponentModel.Category("Nordwerk")> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property
    <System.ComponentModel.Category("Nordwerk"), System.ComponentModel.Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), System.ComponentModel.DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property

    <System.ComponentModel.Category("Nordwerk"), System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    <System.ComponentModel.Category("Nordwerk"), System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property

    <System.ComponentModel.Category("Nordwerk"), System.ComponentModel.Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), System.ComponentModel.DefaultValue("")> _
    Public Property StandardWert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal Value As String)
            strStandardWert = Value
        End Set
    End Property

    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        ' Only snapshots when Merken is on, so a later restore or change check compares against
        ' whatever was last captured.
        If blnMerken Then strMerker = Me.Text
    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then Me.Text = strMerker
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        ' Empty string by default, so a reset clears the box unless StandardWert was set.
        If blnStandardSetzen Then Me.Text = strStandardWert
    End Sub

    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        ' A handler of VorSpeichereKomponente can set Cancel to skip writing this control.
        Dim e As New System.ComponentModel.CancelEventArgs
        If blnSpeichern Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                If Me.Multiline Then
                    ' Splitting on Cr alone leaves a leading Lf on every line after the first when
                    ' the text uses CrLf.
                    Dim strZeilen() As String = Me.Text.Split(ControlChars.Cr)
                    ' Prefixing the first line makes Substring(1) below strip exactly one
                    ' character from every element. Example: "ab" CrLf "cd" splits to "ab" and Lf
                    ' "cd", becomes "aab" and Lf "cd", and is saved as "ab" under Text0 and "cd"
                    ' under Text1. Empty text saves "" under Text0.
                    strZeilen(0) = "a" & strZeilen(0)
                    Dim l As Integer
                    For l = 0 To strZeilen.Length - 1

                        Verwaltung.FuegeWertAnInt(strZeilen(l).Substring(1), "Text" & CStr(l))
                    Next
                Else
                    Verwaltung.FuegeWertAnInt(Me.Text, "")
                End If
            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim e As New System.ComponentModel.CancelEventArgs
        If blnSpeichern Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                If Me.Multiline Then
                    Dim i As Integer = 0
                    Dim strTemp As String = ""

                    ' Clears the box first so the loop can build the text by appending.
                    Me.Text = ""
                    Dim blnBisherWeitereWerte As Boolean
                    blnBisherWeitereWerte = Verwaltung.LeseWertAusInt(strTemp, "", "Text" & CStr(i))
                    While blnBisherWeitereWerte
                        Me.Text &= strTemp

                        i += 1
                        blnBisherWeitereWerte = Verwaltung.LeseWertAusInt(strTemp, "", "Text" & CStr(i))
                        ' A separator is added only when another key follows, so the rebuilt text
                        ' has no trailing CrLf. Example: Text0="ab" and Text1="cd" give "ab" CrLf
                        ' "cd".
                        If blnBisherWeitereWerte Then Me.Text &= vbCrLf
                    End While
                Else
                    ' Me.Text is passed as the target, with StandardWert as the fallback.
                    Verwaltung.LeseWertAusInt(Me.Text, strStandardWert, "")
                End If
                ' Raised only when the load was not cancelled.
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when Merken is on and the text differs from the snapshot. Otherwise it
    ''' falls through and returns False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If blnMerken Then
            If Me.Text <> strMerker Then Return True
        End If
    End Function

    ''' <summary>
    ''' Compares the current text with what the settings store would load, without changing the box.
    ''' Returns False when Speichern is off.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim strWert As String = ""
        If blnSpeichern Then
            If Me.Multiline Then
                Dim i As Integer = 0
                Dim strTemp As String = ""
                ' Rebuilds the text the same way LadeEinstellungen does, so an unchanged multiline
                ' box compares equal.
                While Verwaltung.LeseWertAusInt(strWert, "", "Text" & CStr(i))
                    strTemp &= strWert
                    i += 1
                    ' This call both checks whether the next key exists and fills strWert for the
                    ' loop condition, which reads that key again.
                    If Verwaltung.LeseWertAusInt(strWert, "", "Text" & CStr(i)) Then
                        strTemp &= vbCrLf
                    End If
                End While
                If Me.Text <> strTemp Then
                    Return True
                End If
            Else
                Verwaltung.LeseWertAusInt(strWert, strStandardWert, "")
                If Me.Text <> strWert Then
                    Return True
                End If
            End If
        End If
    End Function

End Class
