Imports System.IO
Imports System.Text

''' <summary>
''' Convert reads SystemNo, CurrentForm and CurrentLanguage on every call to choose which
''' translation lines apply. All three must be set before Convert is called.
''' </summary>
Public Class clsLanguage

    ''' <summary>
    ''' GetTexts compares these values with the third field of each translation line as integers. A
    ''' line with 1 there matches English, and a line with 0 matches Arabic.
    ''' </summary>
    Public Enum Language
        Arabic = 0
        English = 1
    End Enum

    Public Enum PortfolioForms
        frmAccessLevelsReport = 1
        Users = 2
        UserAccessLevelsRpt = 3
    End Enum

    Private mCurrentLanguage As Language
    Private mSystemNo As Integer
    Private mCurrentForm As Integer

    Public Property CurrentLanguage() As Language
        Get
            Return mCurrentLanguage
        End Get
        Set(ByVal Value As Language)
            mCurrentLanguage = Value
        End Set
    End Property

    Public Property SystemNo() As Integer
        Get
            Return mSystemNo
        End Get
        Set(ByVal Value As Integer)
            mSystemNo = Value
        End Set
    End Property

    Public Property CurrentForm() As Integer
        Get
            Return mCurrentForm
        End Get
        Set(ByVal Value As Integer)
            mCurrentForm = Value
        End Set
    End Property

    ' Sets the texts (and hint tags) of the form and its controls from Translations.txt for
    ' (SystemNo, CurrentForm, CurrentLanguage). A control with no entry keeps its text.
    Public Sub Convert(ByVal frm As System.Windows.Forms.Form, ByVal b As Boolean)
        ' The resource is read and filtered again on every Convert call. No result is kept between
        ' calls.
        Dim texts As Hashtable = GetTexts()

        ' Every language other than English gets right-to-left. The mirrored layout is only ever
        ' switched off here, never on.
        If mCurrentLanguage = Language.English Then
            frm.RightToLeft = RightToLeft.No
            If frm.RightToLeftLayout Then frm.RightToLeftLayout = False
        Else
            frm.RightToLeft = RightToLeft.Yes
        End If

        ' The table ignores case, so a line naming "$THIS" also sets the form's own text.
        If texts.ContainsKey("$this") Then SetTexts(frm, texts("$this"))
        ConvertControls(frm.Controls, texts)
    End Sub

    Private Sub ConvertControls(ByVal controls As Control.ControlCollection, ByVal texts As Hashtable)
        Dim ctl As Control
        For Each ctl In controls
            ' Controls with an empty Name are skipped. The same table serves every nesting level,
            ' so two controls with the same name get the same texts.
            If ctl.Name <> "" AndAlso texts.ContainsKey(ctl.Name) Then
                SetTexts(ctl, texts(ctl.Name))
                ' A translated control follows the direction of the form.
                ctl.RightToLeft = RightToLeft.Inherit
            End If
            If ctl.HasChildren Then ConvertControls(ctl.Controls, texts)
        Next
    End Sub

    ''' <summary>
    ''' Index 0 is the Text field and index 1 is the Tag field of the matching line.
    ''' </summary>
    Private Sub SetTexts(ByVal ctl As Control, ByVal entry As String())
        If entry(0) <> "" Then ctl.Text = entry(0)
        If entry(1) <> "" Then ctl.Tag = entry(1)
    End Sub

    ' Translations.txt: tab-separated lines SystemNo, FormId, Language, ControlName, Text, Tag;
    ' "$this" names the form itself, an empty Text or Tag is left as it is, "#" starts a comment.
    Private Function GetTexts() As Hashtable
        Dim texts As New Hashtable(StringComparer.OrdinalIgnoreCase)
        ' If the embedded resource is missing, this returns Nothing and the StreamReader
        ' constructor throws.
        Dim stream As Stream = GetType(clsLanguage).Assembly.GetManifestResourceStream("Utilities.Translations.txt")
        Dim reader As New StreamReader(stream, Encoding.UTF8)
        Try
            Dim line As String = reader.ReadLine()
            Do While Not line Is Nothing
                If line <> "" AndAlso Not line.StartsWith("#") Then
                    Dim fields As String() = line.Split(ControlChars.Tab)
                    ' Only fields 0 to 2 are read before a line matches. Example: with SystemNo 3,
                    ' CurrentForm 2 and English, the line "3⇥2⇥1⇥btnSave⇥Save⇥" yields
                    ' texts("btnSave") = {"Save", ""}. A non-numeric key field makes CInt throw.
                    If CInt(fields(0)) = mSystemNo AndAlso CInt(fields(1)) = mCurrentForm AndAlso CInt(fields(2)) = mCurrentLanguage Then
                        ' When two matching lines name the same control, the later line overwrites
                        ' the earlier one.
                        texts(fields(3)) = New String() {fields(4), fields(5)}
                    End If
                End If
                line = reader.ReadLine()
            Loop
        Finally
            ' This also runs when CInt or an index throws part way through, so the resource stream
            ' is always closed.
            reader.Close()
        End Try
        Return texts
    End Function

End Class
