using System.Collections.Generic;
using System.Drawing;

namespace Dormebex.KostentachoGUI
{
	/// <summary>A unit (or the currency) and the colour its series is drawn in.</summary>
	public class ColorEinheit
	{
		public ColorEinheit(string einheit, Color col1)
		{
			Einheit = einheit;
			Col1 = col1;
		}

		public string Einheit { get; private set; }

		public Color Col1 { get; set; }
	}

	/// <summary>
	/// The colour table of the chart: each unit keeps one colour in every view and from run to run
	/// (KTacho.resources). A new unit takes the next colour of the palette.
	/// </summary>
	public class MassenDisplay
	{
		static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.OliveDrab, Color.Goldenrod,
			Color.MediumPurple, Color.Teal, Color.Chocolate, Color.SlateGray };

		private List<ColorEinheit> einheiten = new List<ColorEinheit>();

		public int Count()
		{
			return einheiten.Count;
		}

		public ColorEinheit getEinheit(int index)
		{
			return einheiten[index];
		}

		/// <summary>Adds the unit with the next palette colour; a unit already there keeps its colour.</summary>
		public void addEinheit(string einheit)
		{
			if (find(einheit) == null)
			{
				einheiten.Add(new ColorEinheit(einheit, Palette[einheiten.Count % Palette.Length]));
			}
		}

		/// <summary>Adds the unit with the given colour, or gives it that colour.</summary>
		public void addEinheit(string einheit, Color col)
		{
			addEinheit(einheit);
			find(einheit).Col1 = col;
		}

		public void setColor(string einheit, Color col)
		{
			addEinheit(einheit, col);
		}

		public Color getColor(string einheit)
		{
			addEinheit(einheit);
			return find(einheit).Col1;
		}

		private ColorEinheit find(string einheit)
		{
			return einheiten.Find(c => c.Einheit == einheit);
		}
	}
}
