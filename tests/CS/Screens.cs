using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace LORVAVEX.Tests
{
    /// <summary>
    /// Reaching a screen's controls and answering its dialogs, as a user would.
    /// </summary>
    internal static class Screens
    {
        public static T Field<T>(object form, string name)
        {
            return (T)form.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(form);
        }

        /// <summary>
        /// Runs the action; each modal window it opens meanwhile is handed to Answer (which must close
        /// it), else closed.
        /// </summary>
        public static void Answering(Action action, Action<Form> answer = null)
        {
            using (Timer timer = new Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToArray())
                    {
                        if (answer != null) answer(dialog);
                        else dialog.Close();
                    }
                };
                timer.Start();
                action();
            }
        }
    }
}
