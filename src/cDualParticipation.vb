Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities

    ''' <summary>
    ''' One pair of participants matched in two clinics, as the grid shows it. Setting ResolvedIn,
    ''' ReasonCd or Comment to another value marks the row changed.
    ''' </summary>
    <HasSelfValidation()> _
    Public Class cDualParticipation
        Implements INotifyPropertyChanged

        ''' <summary>Error message: a row marked resolved needs a reason ({0} and {1} are the names).</summary>
        Public Const ResolvedNeedsReasonMessage As Integer = 9033

        ''' <summary>
        ''' Backing fields for the only three properties whose setters mark the row changed. The
        ''' auto-properties never do.
        ''' </summary>
        Private _resolvedIn As Boolean
        Private _reasonCd As String
        Private _comment As String

        ''' <summary>
        ''' Raised only through Changed, so bindings are told about ResolvedIn, ReasonCd and Comment
        ''' and no other property.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property ID() As Guid
        Public Property LA1_ID() As Guid?
        Public Property Cln1_ID() As Guid?
        Public Property LA2_ID() As Guid?
        Public Property Cln2_ID() As Guid?
        Public Property Name1() As String
        Public Property Name2() As String
        Public Property Clinic1() As String
        Public Property Clinic2() As String
        Public Property Person1() As String
        Public Property Person2() As String
        Public Property Family1() As String
        Public Property Family2() As String
        Public Property SexCd1() As String
        Public Property SexCd2() As String
        Public Property WICStatus1() As String
        Public Property WICStatus2() As String
        ''' <summary>
        ''' The translators neither send nor fill these two.
        ''' </summary>
        Public Property ParticipantStatus1() As String
        Public Property ParticipantStatus2() As String
        Public Property MatchDate() As Date
        Public Property BirthDtDate() As Date
        Public Property ModifyStfpID() As Guid
        Public Property UpdateBy() As String
        ''' <summary>
        ''' Once set, IsChanged stays True even if a value is changed back; only an outside
        ''' assignment, as in the translator, clears it.
        ''' </summary>
        Public Property IsChanged() As Boolean
        Public Property CanEdit() As Boolean
        Public Property AccessChecked() As Boolean

        Public Property ResolvedIn() As Boolean
            Get
                Return _resolvedIn
            End Get
            Set(ByVal value As Boolean)
                ' Assigning the current value is a no-op: no event is raised and IsChanged is left
                ' alone.
                If value = _resolvedIn Then Return
                _resolvedIn = value
                Changed("ResolvedIn")
            End Set
        End Property

        ''' <summary>The resolved flag as the print shows it.</summary>
        Public ReadOnly Property Resolved() As String
            Get
                Return If(_resolvedIn, "Yes", "No")
            End Get
        End Property

        Public Property ReasonCd() As String
            Get
                Return _reasonCd
            End Get
            Set(ByVal value As String)
                ' VB's = on strings treats Nothing and "" as equal, so replacing a Nothing reason
                ' with empty text is no change and raises nothing.
                If value = _reasonCd Then Return
                _reasonCd = value
                Changed("ReasonCd")
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                ' Same rule as for ReasonCd: Nothing and empty text count as equal here.
                If value = _comment Then Return
                _comment = value
                Changed("Comment")
            End Set
        End Property

        Private Sub Changed(ByVal propertyName As String)
            ' IsChanged is set before the event, so handlers already see the row as changed.
            IsChanged = True
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>A row marked resolved needs a reason.</summary>
        <SelfValidation()> _
        Public Sub ValidateReason(ByVal results As ValidationResults)
            ' Trim of Nothing gives "", and Trim turns a reason of only spaces into "". So a
            ' resolved row with ReasonCd "  " fails just as one with Nothing does, while an
            ' unresolved row always passes.
            If ResolvedIn AndAlso String.IsNullOrEmpty(Trim(ReasonCd)) Then
                ' The result's Message is "9033", and the two names fill {0} and {1} of that
                ' message.
                results.AddResult(New WICValidationResult(ResolvedNeedsReasonMessage, Name1, Name2))
            End If
        End Sub
    End Class

    Public Class cDualParticipationDatasetEntity
        Public Property cDualParticipationList() As New ClientList(Of cDualParticipation)
        Public Property cFilteredDualParticipationList() As New ClientList(Of cDualParticipation)

        ''' <summary>True when a row has changed.</summary>
        Public Function CheckIfSaveNeeded() As Boolean
            ' Looks only at cDualParticipationList, not the filtered list. An empty list gives
            ' False.
            Return cDualParticipationList.Exists(Function(row) row.IsChanged)
        End Function

        ''' <summary>Drops the unchanged rows, so only the changes go to the service.</summary>
        Public Sub RemoveUnchanged()
            ' Changes the list in place, so call it only on a dataset about to be sent. When
            ' nothing changed, the list ends up empty.
            cDualParticipationList.RemoveAll(Function(row) Not row.IsChanged)
        End Sub
    End Class

End Namespace
