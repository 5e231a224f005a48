Imports BelviMex.IDEF.Toolkit.MDI
Imports BelviMex.ProFicient.PF4Dialogs

''' <summary>
''' Resolves the prompts an MDI document carries: each part, process, job, lot, part revision,
''' shift or descriptor with a Prompt attribute is asked for in one Prompter data-entry form
''' (shown over the parent form, with the document's value as the default), and the answers are
''' written into the subgroup. A subgroup without prompts is returned as it is; a prompt that is
''' not answered with OK throws, so the writer returns the document for retry.
''' </summary>
Public Class MDIPromptProcessor

   Private ReadOnly mstrConfigurationName As String
   Private ReadOnly moParentForm As System.Windows.Forms.Form
   Private moPrompter As Prompter

   Public Sub New(ByVal ConfigurationName As String, ByVal ParentForm As System.Windows.Forms.Form)
      mstrConfigurationName = ConfigurationName
      moParentForm = ParentForm
   End Sub

   Public Function Resolve(ByVal Subgroup As MDISubgroup, ByVal Database As Interop.quameTo.Database) As MDISubgroup

      moPrompter = Nothing
      AddPrompt("Part", Subgroup.PartPrompt, Prompter.LookupTables.PartDatList, Subgroup.Part, Subgroup.PartGroup)
      AddPrompt("Process", Subgroup.ProcessPrompt, Prompter.LookupTables.PrcsDatList, Subgroup.Process, Subgroup.ProcessGroup)
      AddPrompt("Job", Subgroup.JobPrompt, Prompter.LookupTables.JobDatList, Subgroup.Job, Subgroup.JobGroup)
      AddPrompt("Lot", Subgroup.LotPrompt, Prompter.LookupTables.LotDatList, Subgroup.Lot, "")
      AddPrompt("PartRevision", Subgroup.PartRevisionPrompt, Prompter.LookupTables.None, Subgroup.PartRevision, "")
      AddPrompt("Shift", Subgroup.ShiftPrompt, Prompter.LookupTables.ShftDatList, Subgroup.Shift, Subgroup.ShiftGroup)
      For Each oDescriptor As MDIDescriptor In Subgroup.Descriptors
         AddPrompt("Descriptor " & oDescriptor.Group, oDescriptor.DescriptorPrompt, Prompter.LookupTables.DescDatList, oDescriptor.Item, oDescriptor.Group)
      Next

      If moPrompter Is Nothing Then Return Subgroup

      moPrompter.Database = Database
      moPrompter.ShowDialog(moParentForm)
      If Not moPrompter.mblnOKClicked Then Throw New OperationCanceledException("The prompts of the MDI document were not answered.")

      If Answered("Part") Then Subgroup.Part = Answer("Part").Item : Subgroup.PartPrompt = ""
      If Answered("Process") Then Subgroup.Process = Answer("Process").Item : Subgroup.ProcessPrompt = ""
      If Answered("Job") Then Subgroup.Job = Answer("Job").Item : Subgroup.JobPrompt = ""
      If Answered("Lot") Then Subgroup.Lot = Answer("Lot").Item : Subgroup.LotPrompt = ""
      If Answered("PartRevision") Then Subgroup.PartRevision = Answer("PartRevision").Item : Subgroup.PartRevisionPrompt = ""
      If Answered("Shift") Then Subgroup.Shift = Answer("Shift").Item : Subgroup.ShiftPrompt = ""
      For Each oDescriptor As MDIDescriptor In Subgroup.Descriptors
         If Answered("Descriptor " & oDescriptor.Group) Then
            oDescriptor.Item = Answer("Descriptor " & oDescriptor.Group).Item
            oDescriptor.DescriptorPrompt = ""
         End If
      Next

      Return Subgroup

   End Function

   ''' <summary>Adds a prompt when Label (the document's Prompt text) is not empty.</summary>
   Private Sub AddPrompt(ByVal Key As String, ByVal Label As String, ByVal LookupTable As Prompter.LookupTables, ByVal Item As String, ByVal Group As String)
      If String.IsNullOrEmpty(Label) Then Return
      If moPrompter Is Nothing Then moPrompter = New Prompter(mstrConfigurationName)
      moPrompter.Add(Key, Label, LookupTable, If(Item, ""), If(Group, ""))
   End Sub

   Private Function Answered(ByVal Key As String) As Boolean
      Return Answer(Key) IsNot Nothing
   End Function

   Private Function Answer(ByVal Key As String) As Prompter.Values
      Return moPrompter(Key)
   End Function

End Class
