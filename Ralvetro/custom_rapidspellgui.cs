/*
 * Gives RapidSpell a custom spell-check dialog. The provider's CreateUserInterfaceForm returns a
 * new CustomGUI. BuildGUI in CustomGUI sets the captions, sizes, positions and enabled state of
 * inherited controls, then adds them to the form. The layout uses fixed pixel coordinates, stacked
 * top to bottom: a label, the query text pane, a row of three buttons, the suggestions label and
 * list, and a bottom row of three buttons.
 */
using Keyoti.RapidSpell;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;

internal class CustomUserInterfaceFormProvider : IUserInterfaceFormProvider
{
    #region IUserInterfaceFormProvider Members

    public IUserInterfaceForm CreateUserInterfaceForm()
    {
        return new CustomGUI();
    }

    #endregion
}

public class CustomGUI : RapidSpellGUI
{
    protected override void BuildGUI()
    {

        this.Size = new System.Drawing.Size(260, 450);
        // The minimum size equals the starting size, so shrinking the window can never clip the
        // fixed-position controls.
        this.MinimumSize = this.Size;
        this.MaximizeBox = false;  

        // These captions are assigned again further down with the same text.
        ignoreButton.Text = "Ignore";
        ignoreAllButton.Text = "Ignore All";
        changeButton.Text = "Change";
        changeAllButton.Text = "Change All";
        cancelButton.Text = "Cancel";

        notInDictionaryLabel.Text = "Not in Dictionary:";
        notInDictionaryLabel.Location = new Point(0, 4);
        notInDictionaryLabel.AutoSize = true;
        ignoreButton.Text = "Ignore";
        // Ignore, Ignore All, Add, Change and Change All start disabled, and only Cancel starts
        // enabled.
        ignoreButton.Enabled = false;
        ignoreButton.Size = new Size(80, 22);
        ignoreButton.Select();
        // Each button row places 80-pixel buttons 82 pixels apart: x = 3, 85 and 167, so the last
        // button ends at 247.
        ignoreButton.Location = new Point(3, 88);
        ignoreAllButton.Text = "Ignore All";
        ignoreAllButton.Enabled = false;
        ignoreAllButton.Size = new Size(80, 22);
        ignoreAllButton.Location = new Point(85, 88);
        addButton.Text = "Add";
        addButton.Enabled = false;
        addButton.Size = new Size(80, 22);
        addButton.Location = new Point(167, 88);

        queryWordPane.AutoSize = false;
        queryWordPane.Size = new Size(242, 62);
        // The pane spans y 20 to 82, which leaves a gap above the button row at y 88.
        queryWordPane.Location = new Point(3, 20);
        queryWordPane.AcceptsReturn = true;
        queryWordPane.Multiline = true;
        queryWordPane.ScrollBars = ScrollBars.Vertical;
        
        suggestionsList.Size = new Size(242, 262);
        // The list spans y 131 to 393, so the bottom button row starts right where it ends.
        suggestionsList.Location = new Point(3, 131);
        suggestionsLabel.Text = "Suggestions:";
        suggestionsLabel.Location = new Point(0, 116);
        suggestionsLabel.AutoSize = true;

        changeButton.Text = "Change";
        changeButton.Enabled = false;
        changeButton.Size = new Size(80, 22);
        changeButton.Location = new Point(3, 393);
        changeAllButton.Text = "Change All";
        changeAllButton.Enabled = false;
        changeAllButton.Size = new Size(80, 22);
        changeAllButton.Location = new Point(85, 393);
        cancelButton.Text = "Cancel";
        cancelButton.Enabled = true;
        cancelButton.Size = new Size(80, 22);
        cancelButton.Select();
        cancelButton.Location = new Point(167, 393);


        // Controls are added only after every property above is set.
        this.Controls.Add(notInDictionaryLabel);
        this.Controls.Add(queryWordPane);

        this.Controls.Add(ignoreButton);
        this.Controls.Add(ignoreAllButton); 
        this.Controls.Add(addButton);

        this.Controls.Add(suggestionsList);
        this.Controls.Add(changeButton);
        this.Controls.Add(changeAllButton);
        this.Controls.Add(suggestionsLabel);
        this.Controls.Add(cancelButton);
    }

}
