/*
 * Runs host commands in-process against the built plug-ins and drives each dialog they open with
 * the next queued step, in the order the dialogs appear. Polling timers find new visible forms and
 * hand them to the steps. A failing step has its dialog closed so the host can finish, and its
 * exception is rethrown afterwards. Tests run one at a time because they share the clipboard, the
 * registry, the open forms and the default web proxy.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Windows.Forms;
using WriterHost;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Plugins.Tests
{
    /// <summary>
    /// Runs host commands as the README's start command does, on the built plug-ins, and answers
    /// the dialogs they open: each step gets the next dialog, in order.
    /// </summary>
    public static class Session
    {
        /// <summary>
        /// The plug-in folder comes from the AssemblyMetadata entry keyed "PluginDir". Single
        /// throws if that entry is missing or repeated.
        /// </summary>
        private static readonly string PluginDir = typeof(Session).Assembly.GetCustomAttributes(typeof(AssemblyMetadataAttribute), false)
            .Cast<AssemblyMetadataAttribute>().Single(a => a.Key == "PluginDir").Value;

        public static string Run(string[] commands, params Action<Form>[] steps)
        {
            StringWriter output = new StringWriter();
            Host host = new Host(PluginDir, output);
            Queue<Action<Form>> queue = new Queue<Action<Form>>(steps);
            HashSet<Form> seen = new HashSet<Form>();
            List<Timer> timers = new List<Timer>();
            ExceptionDispatchInfo failure = null;
            Action watch = null;
            watch = delegate
            {
                // Each dialog gets its own timer, so a step can open a nested dialog.
                Timer timer = new Timer { Interval = 50 };
                timers.Add(timer);
                timer.Tick += delegate
                {
                    // Takes the newest visible form not yet handled. Winforms timers tick only
                    // while a message loop runs, such as the modal loop of the host's dialog.
                    Form dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && !seen.Contains(f));
                    if (dialog == null) return;
                    timer.Stop();
                    seen.Add(dialog);
                    // A fresh timer is started before the step runs. A step that opens a nested
                    // dialog blocks in that dialog's loop, and only the new timer can reach it.
                    watch();
                    try
                    {
                        if (queue.Count == 0) throw new InvalidOperationException("Unexpected dialog: " + dialog.Text);
                        queue.Dequeue()(dialog);
                    }
                    catch (Exception ex)
                    {
                        // Only the first exception is kept. Closing the dialog lets the blocked
                        // modal call return so the host can go on.
                        failure = failure ?? ExceptionDispatchInfo.Capture(ex);
                        dialog.Close();
                    }
                };
                timer.Start();
            };
            watch();
            try
            {
                host.Run(commands);
            }
            finally
            {
                timers.ForEach(t => t.Dispose());
            }
            // The captured exception is rethrown with its original stack. Then every queued step
            // must have been used: a step left over means an expected dialog never opened.
            if (failure != null) failure.Throw();
            Assert.Empty(queue);
            return output.ToString();
        }

        /// <summary>What the host prints for an insert that returned OK.</summary>
        public static string Inserted(string html)
        {
            // For example, Inserted("a") gives "Result: OK", a newline, "a", and a newline.
            return "Result: OK" + Environment.NewLine + html + Environment.NewLine;
        }

        public static T Find<T>(Form dialog, string name) where T : Control
        {
            // Searches nested controls too. It throws unless exactly one control has this name.
            return (T)dialog.Controls.Find(name, true).Single();
        }

        public static void Type(Form dialog, string name, string text)
        {
            Find<Control>(dialog, name).Text = text;
        }

        /// <summary>Clicks the button with this name, or with this caption (message boxes).</summary>
        public static void Click(Form dialog, string nameOrCaption)
        {
            Control[] named = dialog.Controls.Find(nameOrCaption, true);
            // A control found by name wins. Otherwise the first button, in depth-first order,
            // whose text matches the caption is used.
            Button button = (Button)(named.Length > 0 ? named[0] : All(dialog).OfType<Button>().First(b => b.Text == nameOrCaption));
            button.PerformClick();
        }

        /// <summary>The text of a message box.</summary>
        public static string Message(Form dialog)
        {
            // Reads the non-public msgbox_text field of the dialog's runtime type. This works only
            // for forms whose type declares that field.
            return (string)dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog);
        }

        private static IEnumerable<Control> All(Control parent)
        {
            // Lists each control before its children, recursively, giving a depth-first walk of
            // the whole tree.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
        }
    }
}
