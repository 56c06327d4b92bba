/*
 * Runs the library updater from the command line. A hidden form parses the arguments into a
 * Settings object and, if they are valid, hands it to a Controller, which reports back through the
 * IClient methods. Parsing happens inside the constructor, so the run is either started or
 * abandoned before the message loop begins. All output goes to the console, and Completed or
 * Failed ends the application through Application.Exit. The mActive flag, set in Start, decides
 * whether a completion message is printed.
 */
using System;
using System.Windows.Forms;
using iTunesLibraryUpdater;
using ITLUconsole.My;
using Microsoft.VisualBasic;

namespace ITLUconsole
{
    /// <summary>
    /// Serves both as the console front end and as the client the Controller calls back. The form
    /// is kept minimized and hidden.
    /// </summary>
    public class AppConsole : Form, iTunesLibraryUpdater.Interfaces.IClient
    {
        /// <summary>
        /// Created with this form as its client, so progress and results arrive through the IClient
        /// members below.
        /// </summary>
        private Controller mController;
        /// <summary>
        /// True from Start until Completed or Failed. Completed prints its result message only
        /// while this is set.
        /// </summary>
        private bool mActive;
        /// <summary>
        /// Filled in by parseArguments, and replaced as a whole when a /p: profile loads.
        /// </summary>
        private Settings configuration;
        /// <summary>
        /// The full command line as received, including the program path at index 0, which
        /// parseArguments skips.
        /// </summary>
        private string[] arguments;
        public AppConsole(string[] arguments)
        {
            this.mController = new Controller(this);
            this.configuration = new Settings();
            this.InitializeComponent();
            this.arguments = arguments;
            // Showing and then hiding the form creates its window while leaving it invisible.
            this.Show();
            this.Hide();
            // Do awesome console stuff
            System.Console.WriteLine("");
            System.Console.WriteLine("iTunes Library Updater " + System.Windows.Forms.Application.ProductVersion);
            System.Console.WriteLine("");
            // After an argument error or after /? help, the engine never starts and the form is
            // closed instead.
            if (this.parseArguments())
            {
                this.mController.Start(this.configuration);
            }
            else
            {
                this.Quit();
            }
        }


        /// <summary>
        /// Returns false when any argument is rejected or help was shown. Parsing keeps going after
        /// most errors so each bad argument gets reported; only /? and a successfully loaded
        /// profile stop the loop early. Switches are matched by prefix and case-sensitively, so
        /// "/cx" counts as /c.
        /// </summary>
        private Boolean parseArguments()
        {
            Boolean result = true;

            foreach (String arg in arguments)
            {
                // Skips index 0, the program path. Because IndexOf finds the first match, a later
                // argument equal to that path is skipped as well.
                if (Array.IndexOf(arguments, arg) > 0)
                {
                    if (arg.Length >= 2) // Single modifier
                    {
                        string s2 = arg.Substring(0, 2);
                        if (s2 == "/?")
                        {
                            this.printSyntax();
                            result = false;
                            return result;
                        }
                        else if (s2 == "/c")
                        {
                            this.configuration.cleanITunesDB = true;
                        }
                        else if (s2 == "/l")
                        {
                            this.configuration.cleanLocalOnly = true;
                        }
                        else if (s2 == "/s")
                        {
                            this.configuration.cleanSynchro = true;
                        }
                        else if (s2 == "/a")
                        {
                            this.configuration.addNewFiles = true;
                        }
                        else if (s2 == "/r")
                        {
                            this.configuration.recurseSubDir = true;
                        }
                        else if (s2 == "/t")
                        {
                            this.configuration.updateTrackinfo = true;
                        }
                        else if (s2 == "/u")
                        {
                            this.configuration.updateIPod = true;
                        }
                        else if (s2 == "/x")
                        {
                            this.configuration.closeITunes = true;
                        }
                        else if (arg.Length >= 3) // Double modifier
                        {
                            // Three-character prefixes cover the switches that carry a value after
                            // a colon.
                            string s3 = arg.Substring(0, 3);
                            if (s3 == "/p:")
                            {
                                string fileName = arg.Substring(3);
                                if (My.MyProject.Computer.FileSystem.FileExists(fileName))
                                {
                                    try
                                    {
                                        Settings newconf = configuration.LoadConfigFromFile(fileName);
                                        if (!Information.IsNothing(newconf))
                                        {
                                            // The loaded profile replaces the whole configuration,
                                            // so switches parsed before /p: are lost. The break
                                            // also leaves later arguments unread, with result
                                            // still true.
                                            configuration = newconf;
                                            System.Console.WriteLine("Profile loaded.");
                                            if (arguments.Length > 1)
                                                System.Console.WriteLine("All other parameters are ignored!");
                                            System.Console.WriteLine("");
                                            break;
                                        }
                                        else
                                        {
                                            System.Console.WriteLine("Invalid profile file.");
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        System.Console.WriteLine("Couldn't open profile: " + ex.Message);
                                    }
                                }
                                else 
                                {
                                    System.Console.WriteLine("The profile couldn't be found.");
                                }

                                // Every failure to load a profile ends up here, and parsing
                                // continues with the current configuration.
                                System.Console.WriteLine("Using other parameters or default values.");
                                System.Console.WriteLine("");
                            }
                            else if (s3 == "/e:")
                            {
                                if (arg.Length > 3)
                                {
                                    configuration.musicExtensionPattern = arg.Substring(3);
                                }
                                else
                                {
                                    System.Console.WriteLine("Missing extension");
                                    result = false;
                                }

                                // This check runs on the current pattern even when "/e:" had
                                // nothing after it, so in that case it tests the earlier value.
                                // For example, "/e:mp3" fails the check while "/e:.mp3 .aac"
                                // passes.
                                if (!configuration.musicExtensionPattern.StartsWith("."))
                                {
                                    System.Console.WriteLine("Invalid extension format");
                                    result = false;
                                }
                            }
                            else if (arg.Length >= 4)
                            {
                                string s4 = arg.Substring(0, 4);
                                if (s4 == "/db:")
                                {
                                    configuration.iTunesXMLDB = arg.Substring(4);
                                }
                                else
                                {
                                    // Any argument of four or more characters that is not a known
                                    // switch becomes a location, even if it starts with a slash.
                                    configuration.localDirectories.Add(arg);
                                }
                            }
                            else
                            {
                                // A three-character argument that matches no switch is also taken
                                // as a location. So "/zz" becomes a directory, while the
                                // two-character "/z" is rejected below.
                                configuration.localDirectories.Add(arg);
                            }
                        }
                        else
                        {
                            // Only exactly two characters reach this point. A leading slash means
                            // an unknown switch; anything else, such as "C:", is treated as a
                            // location.
                            if (arg.StartsWith("/"))
                            {
                                System.Console.WriteLine("Invalid parameter " + arg);
                                result = false;
                            }
                            else
                            {
                                configuration.localDirectories.Add(arg);
                                
                            }
                        }
                    }
                    else if (arg.Equals("."))
                    {
                        // A single-character argument counts only when it is "."; any other single
                        // character is dropped without a message.
                        configuration.localDirectories.Add(arg);
                    }
                }
            }

            // A length of 1 means only the program path was given. This check does not require a
            // location to be among the arguments.
            if (arguments.Length <= 1)
            {
                System.Console.WriteLine("Invalid syntax");
                System.Console.WriteLine("Try /? for help.");
                result = false;
            }

            return result;
        }
        
        /// <summary>
        /// Prints the help text shown for /?, covering each switch parseArguments matches plus the
        /// location arguments.
        /// </summary>
        private void printSyntax()
        {
            System.Console.WriteLine("");
            System.Console.WriteLine("Syntax: [/p:\"<file>\"] [/c] [/a] [/r] [/u] [/x] ");
            System.Console.WriteLine("        [/db:\"<file>\"] [/e:\"<string>\"] <location> [<location> ...]");
            System.Console.WriteLine("");
            System.Console.WriteLine("  /p:\"<file>\"    Load a previously saved profile. Other parameters are ignored.");
            System.Console.WriteLine("  /c             Clean orphaned entries in iTunes to missing media files.");
            System.Console.WriteLine("  /l               Clean orphaned entries that were stored on hard drives only.\r\n                   (implies /c)");
            System.Console.WriteLine("  /s               Clean all entries but the ones in locations you specified.\r\n                   (implies /c, aka SynchroClean)");
            System.Console.WriteLine("  /a             Add new media files to the iTunes database.");
            System.Console.WriteLine("  /t             Update iTunes track information from meta data of media files.");
            System.Console.WriteLine("  /r             Search in subdirectories for media files.");
            System.Console.WriteLine("  /u             Update iPod.");
            System.Console.WriteLine("  /x             Close iTunes after update.");
            System.Console.WriteLine("  /db:\"<file>\"   iTunes XML database file. Autodetermined if not specified.");
            System.Console.WriteLine("  /e:\"<string>\"  File extension search pattern (ie \".mp3 .aac\").");
            System.Console.WriteLine("  <location>     Location of local media files (drive&path/network share/...).");
            System.Console.WriteLine("");
            System.Console.WriteLine(" Note1: You may specify more than one location (seperated by space).");
            System.Console.WriteLine(" Note2: /c, /l, /s, /a and /r apply to ALL locations.");
            System.Console.WriteLine(" Note3: Use quotation marks to specify locations containing spaces.");
            System.Console.WriteLine(" Note4: /e defaults to \".mp3 .m4p .m4a .m4b .m4v\". Supply only supported file types.");
            System.Console.WriteLine("");
        }

        /// <summary>
        /// Called from the constructor when parsing fails. Close disposes the form before
        /// Application.Run receives it, and Exit stops any message loop that is already running.
        /// </summary>
        private void Quit()
        {
            this.Close();
            System.Windows.Forms.Application.Exit();
        }

        #region IClient Members

        /// <summary>
        /// Called by the Controller when its work ends. The outcome line is printed only if Start
        /// ran first, and the application exits either way.
        /// </summary>
        public void Completed(bool Cancelled)
        {
            if (this.mActive)
            {
                if (Cancelled)
                {
                    System.Console.WriteLine("\r\nTask aborted");
                }
                else
                {
                    System.Console.WriteLine("\r\nCompleted");
                }
            }
            this.mActive = false;
            System.Windows.Forms.Application.Exit();
        }

        public void Display(iTunesLibraryUpdater.Interfaces.ThreadMessage Text)
        {
            // Each message from the engine becomes one console line.
            System.Console.WriteLine(Text.Message);
        }

        public void Failed(System.Exception e)
        {
            System.Console.WriteLine("FAILED");
            // MsgBox shows a modal dialog, so the program waits for the user to dismiss it before
            // exiting.
            Microsoft.VisualBasic.Interaction.MsgBox(e.Message, Microsoft.VisualBasic.MsgBoxStyle.Critical, "Exception occured");
            this.mActive = false;
            System.Windows.Forms.Application.Exit();
        }

        /// <summary>
        /// Called by the Controller as the engine begins. The Controller argument is not used.
        /// </summary>
        public void Start(iTunesLibraryUpdater.Controller Controller)
        {
            this.mActive = true;
            System.Console.WriteLine("Please wait a moment while initializing the engine...");
        }

        public void ProgressUpdate(int Percentage)
        {

        }

        #endregion

        /// <summary>
        /// Keeps the host form minimized, with zero client height and no taskbar button.
        /// </summary>
        private void InitializeComponent()
        {
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(106, 0);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AppConsole";
            this.ShowInTaskbar = false;
            this.WindowState = FormWindowState.Minimized;
        }
    }
}
