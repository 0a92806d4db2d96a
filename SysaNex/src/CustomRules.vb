''' <summary>
''' Groups the data for custom detection and exclusion rules: enums for rule type, state, validator
''' and severity, display models for picking criteria, and the rule classes. A rule is a Base with
''' identity and tags plus a Settings object holding status, target and field/relation/value
''' conditions, and detection settings add a severity. Content comparison goes through the typed
''' Equals overloads, while the Object overload keeps reference equality.
''' </summary>
Public Class CustomRules
    Public Class Enumerators
        Public Enum RuleTypes
            ''' <summary>
            ''' UNDEFINED is -1, so an unassigned RuleTypes value (0) matches no named member.
            ''' </summary>
            UNDEFINED = -1
            DETECTION = 1
            EXCLUSION = 2
        End Enum
        Public Enum Validators
            ''' <summary>
            ''' Brackets allow STRING as a member name although String is a Visual Basic keyword.
            ''' </summary>
            [STRING] = 1
            [PORT] = 2
            [IPADDRESS] = 3
        End Enum
        Public Enum RuleStates
            ''' <summary>
            ''' DISABLED is 0, so a status never assigned reads as DISABLED.
            ''' </summary>
            DISABLED = 0
            [ENABLED] = 1
        End Enum
        Public Enum IncidentSeverities
            ''' <summary>
            ''' Severities start at 1, so an unassigned severity (0) is not a named member.
            ''' </summary>
            [LOW] = 1
            [MEDIUM] = 2
            [HIGH] = 3
        End Enum
    End Class
    Public Class Models
        Public Class Severity
            Public Property SeverityId As Enumerators.IncidentSeverities
            Public Property SeverityName As String
        End Class
        Public Class Target
            Public Property TargetName As String
            Public Property DisplayName As String
        End Class
        Public Class Criteria
            Public Property FieldName As String
            Public Property DisplayName As String
            Public Property Validator As Enumerators.Validators
            ''' <summary>
            ''' Any conversion of a Criteria to text shows DisplayName rather than the type name;
            ''' Relation does the same.
            ''' </summary>
            Overrides Function ToString() As String
                Return DisplayName
            End Function
        End Class
        Public Class Relation
            Public Property RelationName As String
            Public Property DisplayName As String
            Overrides Function ToString() As String
                Return DisplayName
            End Function
        End Class
        ''' <summary>
        ''' One rule condition, held as plain strings rather than the Criteria and Relation models.
        ''' </summary>
        Public Class CriteriaList
            Public Property field As String
            Public Property relation As String
            Public Property value As List(Of String)
        End Class
    End Class
    Public Class CustomRule
        Public Class Base
            Public Property id As String
            Public Property type As Enumerators.RuleTypes
            Public Property companyId As String
            Public Property name As String
            Public Property owner As String
            Public Property description As String
            Public Property tags As List(Of String)
        End Class
        Public Class Detection
            Inherits Base
            Public Property settings As Settings.Detection
            ''' <summary>
            ''' Object equality compares references; content comparison runs only when the argument
            ''' is typed as Detection, so the overload below is picked.
            ''' </summary>
            Public Overrides Function Equals(obj As Object) As Boolean
                Return MyBase.Equals(obj)
            End Function
            ''' <summary>
            ''' Compares name, description, status, target, severity, tags and criteria, and ignores
            ''' id, type, companyId and owner. String comparison is case-sensitive, and name,
            ''' description, target, tags, settings and criteriaList must not be Nothing on this
            ''' rule, nor tags and settings on the other, or a NullReferenceException is thrown.
            ''' </summary>
            Public Overloads Function Equals(otherRule As Detection) As Boolean
                Dim tagsEquals, criteriaListEquals As Boolean
                tagsEquals = True
                criteriaListEquals = True
                ' Every tag must appear in the other list and both counts must match, so order is
                ' ignored: [x, y] equals [y, x].
                For Each tag As String In tags
                    If Not otherRule.tags.Contains(tag) Then
                        tagsEquals = False
                    End If
                Next
                If tags.Count.Equals(otherRule.tags.Count) = False Then
                    tagsEquals = False
                End If
                ' Each condition needs a counterpart with the same field, relation and value list
                ' in the same order, so ['80','443'] does not match ['443','80']. And, unlike
                ' AndAlso, evaluates all three parts.
                For Each cL As Models.CriteriaList In settings.criteriaList
                    If Not otherRule.settings.criteriaList.Exists(Function(c) c.field = cL.field And c.relation = cL.relation And c.value.SequenceEqual(cL.value)) Then
                        criteriaListEquals = False
                    End If
                Next
                If settings.criteriaList.Count.Equals(otherRule.settings.criteriaList.Count) = False Then
                    criteriaListEquals = False
                End If
                If name.Equals(otherRule.name) AndAlso description.Equals(otherRule.description) Then
                    If settings.status.Equals(otherRule.settings.status) AndAlso settings.target.Equals(otherRule.settings.target) Then
                        If settings.severity.Equals(otherRule.settings.severity) Then
                            If tagsEquals Then
                                If criteriaListEquals Then
                                    Return True
                                End If
                            End If
                        End If
                    End If
                End If
                Return False
            End Function
        End Class
        Public Class Exclusion
            Inherits Base
            Public Property settings As Settings.Exclusion
            Public Overrides Function Equals(obj As Object) As Boolean
                Return MyBase.Equals(obj)
            End Function
            ''' <summary>
            ''' Same checks as Detection.Equals, but exclusion settings have no severity to compare.
            ''' </summary>
            Public Overloads Function Equals(otherRule As Exclusion) As Boolean
                Dim tagsEquals, criteriaListEquals As Boolean
                tagsEquals = True
                criteriaListEquals = True
                For Each tag As String In tags
                    If Not otherRule.tags.Contains(tag) Then
                        tagsEquals = False
                    End If
                Next
                If tags.Count.Equals(otherRule.tags.Count) = False Then
                    tagsEquals = False
                End If
                For Each cL As Models.CriteriaList In settings.criteriaList
                    If Not otherRule.settings.criteriaList.Exists(Function(c) c.field = cL.field And c.relation = cL.relation And c.value.SequenceEqual(cL.value)) Then
                        criteriaListEquals = False
                    End If
                Next
                If settings.criteriaList.Count.Equals(otherRule.settings.criteriaList.Count) = False Then
                    criteriaListEquals = False
                End If
                If name.Equals(otherRule.name) AndAlso description.Equals(otherRule.description) Then
                    If settings.status.Equals(otherRule.settings.status) AndAlso settings.target.Equals(otherRule.settings.target) Then
                        If tagsEquals Then
                            If criteriaListEquals Then
                                Return True
                            End If
                        End If
                    End If
                End If
                Return False
            End Function
        End Class
    End Class
    Public Class Settings
        Public Class Base
            Public Property status As Enumerators.RuleStates
            Public Property target As String
            ''' <summary>
            ''' Shared by both rule kinds; both Equals overloads compare status, target and these
            ''' conditions.
            ''' </summary>
            Public Property criteriaList As List(Of Models.CriteriaList)
        End Class
        Public Class Detection
            Inherits Base
            ''' <summary>
            ''' Only detection settings carry a severity, which Detection.Equals compares.
            ''' </summary>
            Public Property severity As Enumerators.IncidentSeverities
        End Class
        Public Class Exclusion
            Inherits Base
        End Class
    End Class
End Class
