// Stand-in for Keyoti RapidSpell: a Hunspell checker (WeCantSpell.Hunspell) and the base of the custom spelling dialog.
using System;
using System.Collections;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using WeCantSpell.Hunspell;

namespace Keyoti.RapidSpell.ISpellDictionary
{
	public static class HunspellDictionary
	{
		// RALVETRO_SPELL_DICTIONARY names the .dic file; its .aff lies beside it.
		static WordList words;

		public static WordList Words
		{
			get
			{
				if (words == null)
					words = WordList.CreateFromFiles(Environment.GetEnvironmentVariable("RALVETRO_SPELL_DICTIONARY") ?? "/usr/share/hunspell/en_US.dic");
				return words;
			}
		}
	}
}

namespace Keyoti.RapidSpell
{
	public class BadWord
	{
		string word;
		int start;

		public BadWord(string word, int start)
		{
			this.word = word;
			this.start = start;
		}

		public string GetWord() { return word; }
		public int GetStartIndex() { return start; }
	}

	public class RapidSpellChecker
	{
		static readonly Regex wordPattern = new Regex(@"\p{L}+(?:'\p{L}+)*");
		string text = "";
		int position;
		BadWord current;

		public void Check(string text)
		{
			this.text = text;
			position = 0;
		}

		public BadWord NextBadWord()
		{
			current = null;
			for (Match m = wordPattern.Match(text, position); m.Success; m = m.NextMatch())
			{
				position = m.Index + m.Length;
				if (!ISpellDictionary.HunspellDictionary.Words.Check(m.Value))
					return current = new BadWord(m.Value, m.Index);
			}
			return null;
		}

		public ArrayList FindSuggestions()
		{
			return new ArrayList(ISpellDictionary.HunspellDictionary.Words.Suggest(current.GetWord()).ToArray());
		}

		public void ChangeBadWord(string newWord)
		{
			int start = current.GetStartIndex();
			text = text.Substring(0, start) + newWord + text.Substring(start + current.GetWord().Length);
			position = start + newWord.Length;
		}

		public string GetAmendedText() { return text; }
	}

	public interface IUserInterfaceForm
	{
	}

	public interface IUserInterfaceFormProvider
	{
		IUserInterfaceForm CreateUserInterfaceForm();
	}

	public class RapidSpellGUI : Form, IUserInterfaceForm
	{
		protected Label notInDictionaryLabel = new Label(), suggestionsLabel = new Label();
		protected TextBox queryWordPane = new TextBox();
		protected ListBox suggestionsList = new ListBox();
		protected Button ignoreButton = new Button(), ignoreAllButton = new Button(), addButton = new Button(),
			changeButton = new Button(), changeAllButton = new Button(), cancelButton = new Button();

		public RapidSpellGUI()
		{
			BuildGUI();
		}

		protected virtual void BuildGUI()
		{
		}
	}
}
