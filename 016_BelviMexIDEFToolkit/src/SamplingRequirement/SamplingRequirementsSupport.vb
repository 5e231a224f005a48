' Maps each kind of sampling-requirement resource to two XML element names: one for its list
' container and one for a single item. For example, Process (1) gives Processes and Process.
Namespace SamplingRequirement

	Friend Module SamplingRequirementsSupport

		Friend Enum ResourceTypes As Integer
			Part = 0
			Process = 1
			Test = 2
			ProcessState = 3
			Requirement = 4
			Workstation = 5
			Document = 6
		End Enum

		''' <summary>
		''' Returns the plural container name for a resource type, which pairs with the singular
		''' item name from GetResourceNodeName.
		''' </summary>
		Friend Function GetResourceNodeListName(ByVal ResourceType As SamplingRequirementsSupport.ResourceTypes) As String

			Select Case ResourceType
				Case SamplingRequirementsSupport.ResourceTypes.Part : Return "Parts"
				Case SamplingRequirementsSupport.ResourceTypes.Process : Return "Processes"
				Case SamplingRequirementsSupport.ResourceTypes.Test : Return "Tests"
				Case SamplingRequirementsSupport.ResourceTypes.ProcessState : Return "ProcessStates"
				Case SamplingRequirementsSupport.ResourceTypes.Requirement : Return "Requirements"
				Case SamplingRequirementsSupport.ResourceTypes.Workstation : Return "Workstations"
				Case SamplingRequirementsSupport.ResourceTypes.Document : Return "Documents"
				' An integer outside 0 to 6 cast to this enum falls through here and gets an empty
				' name.
				Case Else : Return ""
			End Select

		End Function

		Friend Function GetResourceNodeName(ByVal ResourceType As SamplingRequirementsSupport.ResourceTypes) As String

			Select Case ResourceType
				Case SamplingRequirementsSupport.ResourceTypes.Part : Return "Part"
				Case SamplingRequirementsSupport.ResourceTypes.Process : Return "Process"
				Case SamplingRequirementsSupport.ResourceTypes.Test : Return "Test"
				Case SamplingRequirementsSupport.ResourceTypes.ProcessState : Return "ProcessState"
				Case SamplingRequirementsSupport.ResourceTypes.Requirement : Return "Requirement"
				Case SamplingRequirementsSupport.ResourceTypes.Workstation : Return "Workstation"
				Case SamplingRequirementsSupport.ResourceTypes.Document : Return "Document"
				' As with the list name, an out-of-range value gives an empty string rather than
				' an error.
				Case Else : Return ""
			End Select

		End Function

	End Module

End Namespace
