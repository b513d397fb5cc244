/*
 * Lets a property grid edit an OPCTagConfig value in a modal OPCConfig dialog. The current value
 * is loaded into the dialog, and the dialog's tag configuration is returned only when the user
 * closes it with OK.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms;
using OPCClient;
using System.ComponentModel;
using System.Windows.Forms.Design;

namespace Pipeline
{
    public class PipelineControlOPCEditor : UITypeEditor
    {
        public override UITypeEditorEditStyle GetEditStyle(System.ComponentModel.ITypeDescriptorContext context)
        {
            return UITypeEditorEditStyle.Modal;
        }
                
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, Object value)
        {
            if (context != null && provider != null)
            {
                IWindowsFormsEditorService editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

                if (editorService != null)
                {
                    OPCConfig opcConfig = new OPCConfig();
                    // The cast requires the edited property to hold an OPCTagConfig.
                    opcConfig.opcTagConfig = (OPCTagConfig)value;

                    using (opcConfig)
                    if (editorService.ShowDialog(opcConfig) == DialogResult.OK)
                        return opcConfig.opcTagConfig;
                }
            }
            // Reached with no context, no editor service or a cancelled dialog, so the base editor
            // returns the value unchanged.
            return base.EditValue(context, provider, value);
        }        
    }
}
