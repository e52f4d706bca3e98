/*
 * Turns each __pelrorixTax callback into an event object holding its form type and form IDs, then
 * has the owning AxsidTax raise it.
 */
using System.Runtime.InteropServices;
using System.Runtime.Serialization.Formatters;
using System.Security;
using System.Windows.Forms;
using Microsoft.Win32;
using Microsoft.CSharp;
using System.Runtime.ConstrainedExecution;

namespace AxsidTaxCompany
{
	/// <summary>
	/// With no generated class interface, COM clients reach this object only through the interfaces
	/// it implements.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxsidTaxEventMulticaster : pelrorixTaxCompany.__pelrorixTax
	{
		private AxsidTax parent;

		public AxsidTaxEventMulticaster(AxsidTax parent)
		{
			this.parent = parent;
		}

		public virtual void CreateNewRelationship(int formTypeID, int formID)
		{
			__pelrorixTax_CreateNewRelationshipEvent e = new __pelrorixTax_CreateNewRelationshipEvent(formTypeID, formID);
			// The sender is parent, not this multicaster, so handlers see the AxsidTax control.
			parent.RaiseOnCreateNewRelationship(parent, e);
		}

		public virtual void ShowRelationships(int formTypeID, int formID)
		{
			__pelrorixTax_ShowRelationshipsEvent e = new __pelrorixTax_ShowRelationshipsEvent(formTypeID, formID);
			parent.RaiseOnShowRelationships(parent, e);
		}

	}
}
