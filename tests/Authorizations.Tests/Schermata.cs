using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using EVNODOR.Authorizations.View;

/// <summary>
/// GruppiFunzionaliView shown on the test's thread and driven through its own handlers. Message boxes are
/// answered from Risposte (OK when empty) and recorded in Messaggi as "title|text"; Dialogo runs on the
/// AddFeatures dialog once the view has opened it, and the dialog is closed after it.
/// </summary>
sealed class Schermata : IDisposable
{
    public readonly GruppiFunzionaliView View = new GruppiFunzionaliView();
    public readonly List<string> Messaggi = new List<string>();
    public readonly Queue<DialogResult> Risposte = new Queue<DialogResult>();
    public Action<AddFeatures> Dialogo;

    // Two timers: the dialog's step may open a message box, which the other one answers meanwhile.
    readonly Timer messaggi = new Timer { Interval = 50 };
    readonly Timer dialoghi = new Timer { Interval = 50 };

    public Schermata()
    {
        messaggi.Tick += (s, e) => RispondiMessaggi();
        dialoghi.Tick += (s, e) =>
        {
            AddFeatures dialogo = Application.OpenForms.OfType<AddFeatures>().FirstOrDefault(f => f.Visible);
            if (dialogo == null) return;
            Dialogo(dialogo);
            dialogo.Close();
        };
        messaggi.Start();
        dialoghi.Start();
        View.Show();
        Application.DoEvents();
    }

    public void Clic(string handler)
    {
        Invoca(View, handler, EventArgs.Empty);
    }

    /// <summary>
    /// Makes the row whose column holds the text the grid's current one.
    /// </summary>
    public DataGridViewRow Seleziona(string griglia, string colonna, string testo)
    {
        DataGridView grid = Campo<DataGridView>(View, griglia);
        DataGridViewRow row = grid.Rows.Cast<DataGridViewRow>().First(r => (string)r.Cells[colonna].Value == testo);
        grid.CurrentCell = row.Cells[colonna];
        return row;
    }

    /// <summary>
    /// Clicks the group's row in the groups grid.
    /// </summary>
    public void Gruppo(string descrizione)
    {
        DataGridViewRow row = Seleziona("grdGroups", "Descrizione", descrizione);
        Invoca(View, "grdGruppi_Click", new DataGridViewCellEventArgs(1, row.Index));
    }

    public string Descrizione
    {
        get { return Campo<TextBox>(View, "txtDescrizione").Text; }
        set { Campo<TextBox>(View, "txtDescrizione").Text = value; }
    }

    /// <summary>
    /// The texts of a grid's column, as shown.
    /// </summary>
    public IEnumerable<object> Colonna(string griglia, string colonna)
    {
        return Campo<DataGridView>(View, griglia).Rows.Cast<DataGridViewRow>().Select(r => r.Cells[colonna].Value).ToList();
    }

    public static T Campo<T>(object form, string nome)
    {
        return (T)form.GetType().GetField(nome, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
    }

    public static void Invoca(object form, string handler, EventArgs e)
    {
        form.GetType().GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, new object[] { form, e });
    }

    void RispondiMessaggi()
    {
        Form box = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.GetType().Name == "MessageBoxForm");
        if (box == null) return;
        Messaggi.Add(box.Text + "|" + box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box));
        box.DialogResult = Risposte.Count > 0 ? Risposte.Dequeue() : DialogResult.OK;
    }

    public void Dispose()
    {
        messaggi.Dispose();
        dialoghi.Dispose();
        View.Dispose();
    }
}
