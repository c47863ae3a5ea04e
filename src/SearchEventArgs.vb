''' <summary>
''' Carries the data that the group-membership searcher passes through its ProgressUpdated and
''' SearchCompleted events. The searcher sends one progress object per newly added indirect group,
''' with a "Found" summary and empty details, and ends each search with one completion object. An
''' empty ErrorMessage marks success.
''' </summary>
Public Class ProgressUpdatedEventArgs

    Private _UpdateSummary As String = String.Empty
    Public Property UpdateSummary() As String
        Get
            Return _UpdateSummary
        End Get
        Set(ByVal value As String)
            _UpdateSummary = value
        End Set
    End Property

    Private _UpdateDetails As String = String.Empty
    Public Property UpdateDetails() As String
        Get
            Return _UpdateDetails
        End Get
        Set(ByVal value As String)
            _UpdateDetails = value
        End Set
    End Property

    Public Sub New(ByVal Summary As String, ByVal Details As String)
        Me._UpdateDetails = Details
        Me._UpdateSummary = Summary
    End Sub

End Class

Public Class SearchCompletedEventArgs
    ''' <summary>
    ''' The constructor replaces this empty list with its argument, so DirectGroups can be Nothing
    ''' after construction.
    ''' </summary>
    Private _DirectGroups As New List(Of String)
    Public Property DirectGroups() As List(Of String)
        Get
            Return _DirectGroups
        End Get
        Set(ByVal value As List(Of String))
            _DirectGroups = value
        End Set
    End Property

    Private _IndirectGroups As New List(Of String)
    Public Property IndirectGroups() As List(Of String)
        Get
            Return _IndirectGroups
        End Get
        Set(ByVal value As List(Of String))
            _IndirectGroups = value
        End Set
    End Property

    Private _ErrorMessage As String = String.Empty
    Public Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal Value As String)
            _ErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the arguments as given. On failure the searcher passes Nothing for both lists and a
    ''' non-empty error text.
    ''' </summary>
    Public Sub New(ByVal Groups As List(Of String), ByVal ParentGroups As List(Of String), ByVal ErrorText As String)
        Me._ErrorMessage = ErrorText
        Me._DirectGroups = Groups
        Me._IndirectGroups = ParentGroups
    End Sub

End Class
