/*
 * Starts the program on an STA thread by running the hidden AppConsole form with the full command
 * line.
 */
using System;
using System.Windows.Forms;
using iTunesLibraryUpdater;
using Microsoft.VisualBasic.CompilerServices;

namespace ITLUconsole
{
    [StandardModule()]
    internal sealed class Program
    {
        [STAThread()]
        public static void Main()
        {
            DefaultExceptionHandler deh = new DefaultExceptionHandler();

            try
            {
                // Quit can close the form during construction, so an ObjectDisposedException ends
                // the run quietly.
                System.Windows.Forms.Application.Run(new AppConsole(System.Environment.GetCommandLineArgs()));
            }
            catch (ObjectDisposedException)
            {
            }
            catch (Exception ex)
            {
                deh.OnGenericException(ex);
            }
        }
    }
}
