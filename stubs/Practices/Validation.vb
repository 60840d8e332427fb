' Stand-in for Enterprise Library's Validation Application Block: self-validation only, the one kind
' of rule the module's entities use.

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    Public Class ValidationResult
        Private ReadOnly _message As String

        ''' <summary>
        ''' In this stub a result carries only its message. Enterprise Library's ValidationResult
        ''' also records the target, key, tag and validator.
        ''' </summary>
        Public Sub New(ByVal message As String)
            _message = message
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property
    End Class

    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)
        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public NotInheritable Class Validation
        ''' <summary>Runs every SelfValidation method of a class marked HasSelfValidation.</summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            If GetType(T).IsDefined(GetType(Validators.HasSelfValidationAttribute), True) Then
                For Each m As MethodInfo In GetType(T).GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                    If m.IsDefined(GetType(Validators.SelfValidationAttribute), True) Then m.Invoke(target, New Object() {results})
                Next
            End If
            Return results
        End Function
    End Class

    Namespace Validators
        <AttributeUsage(AttributeTargets.Class)> _
        Public Class HasSelfValidationAttribute
            Inherits Attribute
        End Class

        <AttributeUsage(AttributeTargets.Method)> _
        Public Class SelfValidationAttribute
            Inherits Attribute
        End Class
    End Namespace

End Namespace
