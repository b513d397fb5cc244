/*
 * Property-grid editor that edits OpcTagConfig in a modal OPCConfig dialog: the current value is
 * handed to the dialog, and the dialog's opcTagConfig is returned only when it closes with OK.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms.Design;
using System.Windows.Forms;
using System.Drawing.Design;
using OPCClient;

namespace Pump
{
	public class PumpControlOPCEditor:UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle (ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}
		public override Object EditValue(ITypeDescriptorContext context, IServiceProvider provider, Object value)
		{
			if (context!=null && provider!=null)
			{
				IWindowsFormsEditorService edSvc=(IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (edSvc!=null)
				{
					OPCConfig opcConfig=new OPCConfig();					
					opcConfig.opcTagConfig=(OPCTagConfig)value;					
					using (opcConfig)
					if (edSvc.ShowDialog(opcConfig)==DialogResult.OK)			
					{
						return opcConfig.opcTagConfig;
					}				
				}
			}			
			// With no editor service, or after Cancel, the base editor returns the value
			// unchanged.
			return base.EditValue(context, provider, value);
		}

	}
}
