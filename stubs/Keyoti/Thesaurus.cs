// Stand-in for Keyoti Thesaurus: look-ups in the MyThes data of mythes-en-us (th_en_US_v2.idx/.dat).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Text;
using Keyoti.Thesaurus.Model;

namespace Keyoti.Thesaurus.Model
{
	public class Term
	{
		public string Value { get; set; }
		public string WordType { get; set; }
		public string Type { get; set; }
	}
}

namespace Keyoti.Thesaurus.Dictionaries
{
	public static class MyThesDictionary
	{
		// RALVETRO_THESAURUS names the .idx file; the .dat of the same name lies beside it.
		static string idxFile = Environment.GetEnvironmentVariable("RALVETRO_THESAURUS") ?? "/usr/share/mythes/th_en_US_v2.idx";
		static Dictionary<string, long> offsets = new Dictionary<string, long>();
		public static List<string> Headwords;

		static MyThesDictionary()
		{
			string[] lines = File.ReadAllLines(idxFile, Encoding.UTF8);
			for (int i = 2; i < lines.Length; i++)
			{
				int bar = lines[i].LastIndexOf('|');
				offsets[lines[i].Substring(0, bar)] = long.Parse(lines[i].Substring(bar + 1));
			}
			Headwords = new List<string>(offsets.Keys);
			Headwords.Sort(StringComparer.Ordinal);
		}

		// Each meaning line is "(pos)|entry|entry (kind)|...": an entry without a kind is a synonym.
		public static List<Term> Lookup(string word)
		{
			List<Term> terms = new List<Term>();
			long offset;
			if (!offsets.TryGetValue(word.Trim().ToLowerInvariant(), out offset))
				return terms;
			using (FileStream stream = File.OpenRead(Path.ChangeExtension(idxFile, ".dat")))
			{
				stream.Seek(offset, SeekOrigin.Begin);
				StreamReader reader = new StreamReader(stream, Encoding.UTF8);
				string head = reader.ReadLine();
				int meanings = int.Parse(head.Substring(head.LastIndexOf('|') + 1));
				for (int i = 0; i < meanings; i++)
				{
					string[] entries = reader.ReadLine().Split('|');
					string wordType = entries[0].Trim('(', ')');
					for (int j = 1; j < entries.Length; j++)
					{
						string value = entries[j], type = "synonym";
						int open = value.IndexOf(" (");
						if (open > 0)
						{
							type = value.Substring(open + 2).TrimEnd(')');
							value = value.Substring(0, open);
						}
						if (string.Compare(value, word.Trim(), true) != 0)
							terms.Add(new Term { Value = value, WordType = wordType, Type = type });
					}
				}
			}
			return terms;
		}
	}
}

namespace Keyoti.Thesaurus
{
	public class ThesaurusEngine
	{
		public ArrayList GetMatchingTerms(string word)
		{
			return new ArrayList(Dictionaries.MyThesDictionary.Lookup(word));
		}

		public ArrayList GetAllSynonyms(string word)
		{
			return Values(word, true);
		}

		public ArrayList GetRelatedWords(string word)
		{
			return Values(word, false);
		}

		ArrayList Values(string word, bool synonyms)
		{
			ArrayList values = new ArrayList();
			foreach (Term t in Dictionaries.MyThesDictionary.Lookup(word))
				if ((t.Type == "synonym") == synonyms && t.Type != "antonym" && !values.Contains(t.Value))
					values.Add(t.Value);
			return values;
		}

		public ArrayList GetAlphabeticalSuggestions(string word, int count)
		{
			List<string> headwords = Dictionaries.MyThesDictionary.Headwords;
			int i = headwords.BinarySearch(word.ToLowerInvariant(), StringComparer.Ordinal);
			if (i < 0)
				i = ~i;
			return new ArrayList(headwords.GetRange(i, Math.Min(count, headwords.Count - i)));
		}
	}
}

namespace Keyoti.Thesaurus.Windows
{
	public class Thesaurus : Component
	{
		public Thesaurus(IContainer container)
		{
			container.Add(this);
		}

		public ThesaurusEngine ThesaurusEngine { get; } = new ThesaurusEngine();
	}
}
