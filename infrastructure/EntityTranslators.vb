Imports TALMEBEX.Infrastructure.Interface.Services

Namespace TALMEBEX.Infrastructure.Library.EntityTranslators

    ''' <summary>Base of a translator between a business entity and a service entity, both ways.</summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)
        Implements IEntityTranslator

        ''' <summary>
        ''' Works in both directions, and only for the exact two types. Is compares Type objects, so
        ''' a subclass of either type does not match.
        ''' </summary>
        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusinessEntity) AndAlso sourceType Is GetType(TServiceEntity)) OrElse _
                   (targetType Is GetType(TServiceEntity) AndAlso sourceType Is GetType(TBusinessEntity))
        End Function

        ''' <summary>
        ''' The caller is expected to have checked CanTranslate. Any target other than the business
        ''' type goes to BusinessToService, and a source of an unrelated type fails there with
        ''' InvalidCastException.
        ''' </summary>
        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusinessEntity) Then Return ServiceToBusiness(service, CType(source, TServiceEntity))
            Return BusinessToService(service, CType(source, TBusinessEntity))
        End Function

        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusinessEntity) As TServiceEntity
        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TServiceEntity) As TBusinessEntity
    End Class

    ''' <summary>Translates through the registered translator that fits the target and source types.</summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        ''' <summary>
        ''' Searched in registration order, so when two translators accept the same pair, the one
        ''' registered first wins.
        ''' </summary>
        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            _translators.Add(translator)
        End Sub

        ''' <summary>
        ''' source must not be Nothing, because source.GetType() is called on it.
        ''' </summary>
        Public Function Translate(Of T)(ByVal source As Object) As T Implements IEntityTranslatorService.Translate
            For Each translator As IEntityTranslator In _translators
                ' The translator receives this service back, so a dataset translator can translate
                ' its rows through the row translators registered here.
                If translator.CanTranslate(GetType(T), source.GetType()) Then Return CType(translator.Translate(Me, GetType(T), source), T)
            Next
            Throw New InvalidOperationException(String.Format("No translator from {0} to {1}", source.GetType().FullName, GetType(T).FullName))
        End Function
    End Class

End Namespace
