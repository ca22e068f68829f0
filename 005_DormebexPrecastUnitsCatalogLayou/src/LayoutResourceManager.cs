/*
 * Returns text for a fixed set of numeric string keys and passes every other key to the standard
 * resource lookup. The class derives from ResourceManager and overrides only the single-argument
 * GetString. A listed key is answered by Resources.getStringCatalogEx with an integer id, a German
 * text and a number. Any other key reaches base.GetString, which searches the resources named by
 * the baseName and assembly given to the constructor. The class keeps no state of its own beyond
 * the base class, and the only order needed is to construct it before calling GetString.
 */
using System.Resources;
using System.Reflection;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	/// <summary>
	/// Only GetString(string) is overridden, so calls through GetString(string, CultureInfo),
	/// GetObject or GetStream run the base implementation and never reach the keys handled in the
	/// switch below. Callers that pass a culture explicitly therefore get only what the embedded
	/// resources hold.
	/// </summary>
	internal class LayoutResourceManager : System.Resources.ResourceManager
	{
		/// <summary>
		/// Both arguments go straight to the base constructor and matter only for the default
		/// branch of GetString. A listed key returns without touching the assembly's resources, so
		/// a wrong baseName shows up only when an unlisted key is requested.
		/// </summary>
		public LayoutResourceManager(string baseName, Assembly assembly)
			: base(baseName, assembly)
		{
		}

		/// <summary>
		/// The key is matched by exact, case-sensitive ordinal string equality against the whole
		/// name. The base class's IgnoreCase setting therefore has no effect here, and a key with a
		/// stray space or different casing misses every case and drops to the default branch. Each
		/// case returns at once, and no case falls through into another body, so one key yields
		/// exactly one call.
		/// </summary>
		public override string GetString (string name)
		{
			// Keys come in two shapes. A bare seven-digit key passes -1 as the third argument. A
			// key of the form id_N passes the digits before the underscore as the integer id and N
			// as the third argument: "9700295_2" becomes getStringCatalogEx(9700295, ..., 2). Case
			// order has no bearing on which case matches. A repeated label would not compile, so
			// each key appears once.
			switch (name)
			{
				case "0000000":
					return string.Empty;
				// Nothing here checks that the digits in the key string agree with the integer
				// passed. When adding or editing an entry, keep the key, the integer id and the
				// text in step by hand, because a mismatch still compiles and silently returns the
				// wrong call.
				case "9700001":
					return Resources.getStringCatalogEx(9700001, "Decke", -1);
				case "9700002":
					return Resources.getStringCatalogEx(9700002, "Wand", -1);
				case "9700112":
					return Resources.getStringCatalogEx(9700112, "Wandtafel", -1);
				case "9700145":
					return Resources.getStringCatalogEx(9700145, "Einbauteile", -1);
				case "9700161":
					return Resources.getStringCatalogEx(9700161, "Stahlprofildecke", -1);
				case "9700162":
					return Resources.getStringCatalogEx(9700162, "Stahlprofilwand", -1);
				case "9700210":
					return Resources.getStringCatalogEx(9700210, "Bewehrung", -1);
				case "9700216":
					return Resources.getStringCatalogEx(9700216, "Begrenzungssymbol absolut", -1);
				case "9700218":
					// Umlauts and ß in these literals are whatever the compiler reads from the
					// source file. Saving the file in a different encoding would change the text
					// passed on without any compile error.
					return Resources.getStringCatalogEx(9700218, "Maßlinienparameter", -1);
				case "9700219":
					return Resources.getStringCatalogEx(9700219, "horizontale Maßlinien", -1);
				case "9700269":
					return Resources.getStringCatalogEx(9700269, "vertikale Maßlinien", -1);
				case "9700270":
					return Resources.getStringCatalogEx(9700270, "Attribute Maßlinie", -1);
				case "9700271":
					return Resources.getStringCatalogEx(9700271, "Textattribute Maßzahl", -1);
				case "9700273":
					return Resources.getStringCatalogEx(9700273, "Textattribute Bemaßungsgruppe", -1);
				case "9700276":
					return Resources.getStringCatalogEx(9700276, "Gesamtmaß", -1);
				// Paired ids begin here. The _1 key passes a short caption with 1, and the _2 key
				// passes a full sentence with 2, both under the same integer id. Asking for the
				// bare "9700292" matches no case and goes to base.GetString instead.
				case "9700292_1":
					return Resources.getStringCatalogEx(9700292, "Schalung", 1);
				// For example, "9700292_2" yields getStringCatalogEx(9700292, "Wählen Sie hier
				// ...", 2), while "9700292_3" has no case and is looked up by the base class.
				case "9700292_2":
					return Resources.getStringCatalogEx(9700292, "Wählen Sie hier das von Ihnen gewünschte Schalung aus.", 2);
				case "9700295_1":
					return Resources.getStringCatalogEx(9700295, "Drehung", 1);
				case "9700295_2":
					return Resources.getStringCatalogEx(9700295, "Hier können Sie die Ausrichtung der Grundrissansichten festlegen.", 2);
				case "9700309_1":
					return Resources.getStringCatalogEx(9700309, "Reihenfolge", 1);
				case "9700309_2":
					return Resources.getStringCatalogEx(9700309, "Bestimmen Sie hier, in welcher Reihenfolge die einzelnen Elemente einer Platte in den Abschnitten geschrieben werden.", 2);
				// Two labels share one body, so "9700324" and "9700324_1" produce the identical
				// call with index 1. This is the only id answered both bare and with a suffix.
				// "9700324_2" stays a separate case that passes 2.
				case "9700324":
				case "9700324_1":
					return Resources.getStringCatalogEx(9700324, "Bemaßung", 1);
				case "9700324_2":
					return Resources.getStringCatalogEx(9700324, "Legen Sie hier die Bemaßung fest.", 2);
				case "9700329":
					return Resources.getStringCatalogEx(9700329, "Beschriften", -1);
				case "9700330":
					return Resources.getStringCatalogEx(9700330, "Länge schräger Kanten", -1);
				case "9700331":
					return Resources.getStringCatalogEx(9700331, "Numerierung", -1);
				case "9700332_1":
					return Resources.getStringCatalogEx(9700332, "Schalbodensymbol", 1);
				case "9700332_2":
					return Resources.getStringCatalogEx(9700332, "Mit diesem Symbol wird der Schalboden im Längs- und Querschnitt gekennzeichnet.", 2);
				case "9700333_1":
					return Resources.getStringCatalogEx(9700333, "Modus", 1);
				case "9700333_2":
					return Resources.getStringCatalogEx(9700333, "Legen Sie hier die Bemaßungsmodus fest.", 2);
				case "9700334_1":
					return Resources.getStringCatalogEx(9700334, "Abstand zwischen Ansicht und Maßkette", 1);
				case "9700334_2":
					return Resources.getStringCatalogEx(9700334, "Hier legen Sie die Abstand [mm] der Maßketten zu den Elementdarstellungen fest.", 2);
				case "9700335_1":
					return Resources.getStringCatalogEx(9700335, "Abstand zwischen Maßketten", 1);
				case "9700335_2":
					return Resources.getStringCatalogEx(9700335, "Hier legen Sie den Abstand [mm] zwischen mehreren Maßlinien fest.", 2);
				case "9700336_1":
					return Resources.getStringCatalogEx(9700336, "Maximale Anzahl unten", 1);
				case "9700336_2":
					return Resources.getStringCatalogEx(9700336, "Bestimmen Sie hier die maximale Anzahl von Maßketten, die vom Programm automatisch erzeugt werden.", 2);
				// The counts for top, left and right use bare keys with -1, while the count at
				// 9700336 uses the _1/_2 pair. A caller that builds keys by pattern must therefore
				// use the bare form for these three ids and the suffixed form for 9700336.
				case "9700337":
					return Resources.getStringCatalogEx(9700337, "Maximale Anzahl oben", -1);
				case "9700338":
					return Resources.getStringCatalogEx(9700338, "Maximale Anzahl links", -1);
				case "9700339":
					return Resources.getStringCatalogEx(9700339, "Maximale Anzahl rechts", -1);
				// Long sentences are passed whole. Nothing in this method trims, splits or
				// shortens them before the call.
				case "9700340_1":
					return Resources.getStringCatalogEx(9700340, "Bogen als Einzelstrecken bemaßen wenn Bogenmittelpkt über Plattenrand", 1);
				case "9700340_2":
					return Resources.getStringCatalogEx(9700340, "Sofern der Bogenmittelpunkt außerhalb der Platte liegt, werden die Bogensegmente (auf der Maßkette) bemaßt.", 2);
				case "9700341_1":
					return Resources.getStringCatalogEx(9700341, "Tabellenlänge höchstens", 1);
				case "9700341_2":
					return Resources.getStringCatalogEx(9700341, "Einstellung der Grenzwerte der Tabellengröße.", 2);
				case "9700342_1":
					return Resources.getStringCatalogEx(9700342, "Tabellenbreite höchstens", 1);
				// This _2 text is the same sentence as the one under 9700341_2. The two calls
				// differ only in the integer id, so they remain separate entries rather than one
				// shared key.
				case "9700342_2":
					return Resources.getStringCatalogEx(9700342, "Einstellung der Grenzwerte der Tabellengröße.", 2);
				case "9700343_1":
					return Resources.getStringCatalogEx(9700343, "Datei-Nr.", 1);
				case "9700343_2":
					return Resources.getStringCatalogEx(9700343, "Nummer der Datei des Eintrages des Symbols.", 2);
				case "9700344_1":
					return Resources.getStringCatalogEx(9700344, "Texthöhe", 1);
				case "9700344_2":
					return Resources.getStringCatalogEx(9700344, "Hier legen Sie die aktuelle Texthöhe [mm] fest.", 2);
				case "9700345_1":
					return Resources.getStringCatalogEx(9700345, "Textbreite", 1);
				case "9700345_2":
					return Resources.getStringCatalogEx(9700345, "Hier legen Sie die aktuelle Textbreite [mm] fest.", 2);
				case "9700346_1":
					return Resources.getStringCatalogEx(9700346, "Schriftwinkel", 1);
				case "9700346_2":
					return Resources.getStringCatalogEx(9700346, "Hier legen Sie die aktuelle Schriftwinkel [Grad] fest.", 2);
				case "9700347_1":
					return Resources.getStringCatalogEx(9700347, "Schriftart", 1);
				case "9700347_2":
					return Resources.getStringCatalogEx(9700347, "Hier legen Sie die aktuelle Schriftart fest.", 2);
				case "9700348_1":
					return Resources.getStringCatalogEx(9700348, "von", 1);
				case "9700348_2":
					return Resources.getStringCatalogEx(9700348, "Der Anfang für dem Ankor.", 2);
				case "9700349_1":
					return Resources.getStringCatalogEx(9700349, "bis", 1);
				case "9700349_2":
					return Resources.getStringCatalogEx(9700349, "Das Ende für dem Ankor.", 2);
				// Whether a key is bare or suffixed is fixed per id. "9700358_1", for instance,
				// has no case and would reach the base lookup.
				case "9700358":
					return Resources.getStringCatalogEx(9700358, "Stahlprofil", -1);
				// The X shift pair uses id 9700359 and the Y shift pair uses 9700373. Related ids
				// are not consecutive, so one key cannot be derived from another by adding one.
				case "9700359_1":
					return Resources.getStringCatalogEx(9700359, "X-Verschiebung", 1);
				case "9700359_2":
					return Resources.getStringCatalogEx(9700359, "Hier legen Sie die aktuelle X-Vershiebung +/- [mm] fest.", 2);
				case "9700373_1":
					return Resources.getStringCatalogEx(9700373, "Y-Verschiebung", 1);
				case "9700373_2":
					return Resources.getStringCatalogEx(9700373, "Hier legen Sie die aktuelle Y-Vershiebung +/- [mm] fest.", 2);
				case "9700374_1":
					return Resources.getStringCatalogEx(9700374, "Bauteil fluchten", 1);
				case "9700374_2":
					return Resources.getStringCatalogEx(9700374, "Hier legen Sie den Ausrichtung fest.", 2);
				// The layer captions 9700378 to 9700380 that follow are bare keys with -1, each a
				// separate id, rather than suffixes of one id.
				case "9700376":
					return Resources.getStringCatalogEx(9700376, "mitte", -1);
				case "9700378":
					return Resources.getStringCatalogEx(9700378, "Schicht 1 (sichtbare)", -1);
				case "9700379":
					return Resources.getStringCatalogEx(9700379, "Schicht 2", -1);
				case "9700380":
					return Resources.getStringCatalogEx(9700380, "Schicht 3", -1);
				// Id 9700382 spans seven suffixes, _1 to _7, each passing its own suffix as the
				// index. For example, "9700382_4" yields getStringCatalogEx(9700382, "Schnitt",
				// 4). A suffix of _8 or _0 has no case and goes to the base lookup.
				case "9700382_1":
					return Resources.getStringCatalogEx(9700382, "Elementplan", 1);
				case "9700382_2":
					return Resources.getStringCatalogEx(9700382, "Blatt", 2);
				case "9700382_3":
					return Resources.getStringCatalogEx(9700382, "Ansicht", 3);
				case "9700382_4":
					return Resources.getStringCatalogEx(9700382, "Schnitt", 4);
				case "9700382_5":
					return Resources.getStringCatalogEx(9700382, "Tabelle", 5);
				case "9700382_6":
					return Resources.getStringCatalogEx(9700382, "Plankopf", 6);
				case "9700382_7":
					return Resources.getStringCatalogEx(9700382, "Anker", 7);
				case "9700383":
					return Resources.getStringCatalogEx(9700383, "Elementnummer", -1);
				case "9700384":
					return Resources.getStringCatalogEx(9700384, "Positionsnummer Bewehrung", -1);
				case "9700385":
					return Resources.getStringCatalogEx(9700385, "Positionsnummer Einbauteile", -1);
				case "9700386":
					return Resources.getStringCatalogEx(9700386, "Gehrungen", -1);
				case "9700387":
					return Resources.getStringCatalogEx(9700387, "Symbole in Zeichnung", -1);
				case "9700388":
					return Resources.getStringCatalogEx(9700388, "Musterlinie Eisenüberstand", -1);
				case "9700389":
					return Resources.getStringCatalogEx(9700389, "Musterlinie Sonderschalung", -1);
				case "9700421_1":
					return Resources.getStringCatalogEx(9700421, "Stiftdicke", 1);
				case "9700421_2":
					return Resources.getStringCatalogEx(9700421, "Hier legen Sie die aktuelle Stiftdicke fest.", 2);
				case "9700422_1":
					return Resources.getStringCatalogEx(9700422, "Strichart", 1);
				case "9700422_2":
					return Resources.getStringCatalogEx(9700422, "Hier legen Sie die aktuelle Strichart fest.", 2);
				case "9700423_1":
					return Resources.getStringCatalogEx(9700423, "Farbe", 1);
				case "9700423_2":
					return Resources.getStringCatalogEx(9700423, "Hier legen Sie die aktuelle Farbe fest.", 2);
				case "9700424_1":
					return Resources.getStringCatalogEx(9700424, "Eintrag-Nr.", 1);
				case "9700424_2":
					return Resources.getStringCatalogEx(9700424, "Nummer des Eintrages des Symbols.", 2);
				case "9700426_1":
					return Resources.getStringCatalogEx(9700426, "Pfadauswahl", 1);
				case "9700426_2":
					return Resources.getStringCatalogEx(9700426, "Legt den Pfad für die Auswahl des Plankopfes fest.", 2);
				// The same caption text also appears as the _6 entry of 9700382. The two calls
				// differ in both id and index, so neither key can stand in for the other.
				case "9700427_1":
					return Resources.getStringCatalogEx(9700427, "Plankopf", 1);
				case "9700427_2":
					return Resources.getStringCatalogEx(9700427, "Plankopf, der in Dormerio als variables Textbild im Maßstab 1:1 erzeugt wurde.", 2);
				case "9700428":
					return Resources.getStringCatalogEx(9700428, "Sonstige", -1);
				// A bare key can carry a full sentence, as here. The bare-versus-suffix shape
				// alone does not tell a caption from a longer text.
				case "9700429":
					return Resources.getStringCatalogEx(9700429, "Legen Sie hier fest, für welche Elementtypen der aktuelle Eintrag gültig ist.", -1);
				case "9700430_1":
					return Resources.getStringCatalogEx(9700430, "angelegt am", 1);
				case "9700430_2":
					return Resources.getStringCatalogEx(9700430, "Datum der Anlage des Datensatzes.", 2);
				case "9700431_1":
					return Resources.getStringCatalogEx(9700431, "letzte Änderung am", 1);
				case "9700431_2":
					return Resources.getStringCatalogEx(9700431, "Datum der letzten Änderung.", 2);
				case "9700432":
					return Resources.getStringCatalogEx(9700432, "Optionen", -1);
				case "9700433_1":
					return Resources.getStringCatalogEx(9700433, "Maßstab", 1);
				case "9700433_2":
					return Resources.getStringCatalogEx(9700433, "Legen Sie hier fest, welche Maßstab bei der Erzeugung der Elementpläne standardmäßig verwendet wird.", 2);
				case "9700434_1":
					return Resources.getStringCatalogEx(9700434, "automatische Auswahl", 1);
				case "9700434_2":
					return Resources.getStringCatalogEx(9700434, "Maßstäbe, die bei der Erzeugung des Elementplans mit Maßstabautomatik zur Verfügung stehen.", 2);
				case "9700435_1":
					return Resources.getStringCatalogEx(9700435, "fixiert", 1);
				case "9700435_2":
					return Resources.getStringCatalogEx(9700435, "Fester Maßstab, der bei der Erzeugung der Elementpläne standardmäßig verwendet wird.", 2);
				case "9700436_1":
					return Resources.getStringCatalogEx(9700436, "Dicke Linie", 1);
				case "9700436_2":
					return Resources.getStringCatalogEx(9700436, "Linien mit ihrer wahren geometrischen Ausdehnung auf dem Bildschirm dargestellt wird.", 2);
				case "9700437_1":
					return Resources.getStringCatalogEx(9700437, "Alle Elemente in Farbe 1", 1);
				case "9700437_2":
					return Resources.getStringCatalogEx(9700437, "Alle Elemente in der Farbe Schwarz gedruckt wird.", 2);
				case "9700438_1":
					return Resources.getStringCatalogEx(9700438, "Autom. Stiftermittlung aus Texthöhe", 1);
				case "9700438_2":
					return Resources.getStringCatalogEx(9700438, "Eine Schrift bestimmter Höhe automatisch mit einem bestimmten Stift dargestellt wird.", 2);
				case "9700439_1":
					return Resources.getStringCatalogEx(9700439, "Hilfskonstruktion drucken", 1);
				case "9700439_2":
					return Resources.getStringCatalogEx(9700439, "Die Elemente, die als Hilfskonstruktion erzeugt wurden, mit ausgedruckt wird.", 2);
				// Another bare key whose text is a sentence. It still passes -1 like the one-word
				// bare keys.
				case "9700440":
					return Resources.getStringCatalogEx(9700440, "Legen Sie hier fest, welche Planelemente bei der Verwendung der Funktion Elementplan Stapellauf dargestellt werden.", -1);
				case "9700441_1":
					return Resources.getStringCatalogEx(9700441, "Bezeichnung", 1);
				case "9700441_2":
					return Resources.getStringCatalogEx(9700441, "Beliebige Bezeichnung.", 2);
				case "9700442":
					return Resources.getStringCatalogEx(9700442, "Maßkette", -1);
				case "9700443":
					return Resources.getStringCatalogEx(9700443, "Lagentiefe", -1);
				case "9700444":
					return Resources.getStringCatalogEx(9700444, "Für alle Einbauteile, welche nicht an den Außenseiten oder in der Mitte der Wand bzw. Decke liegen, wird in der Wand-Draufsicht bzw. Decken-Vorderansicht eine Maßkette für die Bemaßung der Lagentiefe erzeugt.", -1);
				case "9700445":
					return Resources.getStringCatalogEx(9700445, "Legen Sie fest, ob die Bögen als Einzelstrecken oder als echter Bögen bemaßt werden soll.", -1);
				case "9700446_1":
					return Resources.getStringCatalogEx(9700446, "Erlaubter Randabstand des Mittelpunktes", 1);
				case "9700446_2":
					return Resources.getStringCatalogEx(9700446, "Grenzwert für den Bogenmittelpunkt außerhalb der Platte für die Bogenbemaßung.", 2);
				case "9700447":
					return Resources.getStringCatalogEx(9700447, "Legen Sie hier fest, welche Elementtypen bei der automatischen Erzeugung der Maßketten berücksichtigt werden sollen.", -1);
				case "9700451_1":
					return Resources.getStringCatalogEx(9700451, "Bemaßungsgruppe als Zusatztext", 1);
				case "9700451_2":
					return Resources.getStringCatalogEx(9700451, "Wenn diese Option aktiviert ist, werden an den einzelnen Maßlinien Kenner für die bemaßten Elemente abgesetzt.", 2);
				// The caption text here is repeated under 9700723_1. Only the integer id separates
				// the two calls.
				case "9700461_1":
					return Resources.getStringCatalogEx(9700461, "Symbolgröße", 1);
				case "9700461_2":
					return Resources.getStringCatalogEx(9700461, "Hier stellen Sie die Größe [mm] der Maßbegrenzungssymbole ein.", 2);
				case "9700462":
					return Resources.getStringCatalogEx(9700462, "Hier wählen Sie die Darstellung für die Maßlinienbegrenzung aus.", -1);
				case "9700463_1":
					return Resources.getStringCatalogEx(9700463, "Maßlinie darstellen", 1);
				case "9700463_2":
					return Resources.getStringCatalogEx(9700463, "Hier können Sie die Darstellung der Maßlinie ein- bzw. ausschalten.", 2);
				case "9700464_1":
					return Resources.getStringCatalogEx(9700464, "Maßzahleinheit", 1);
				case "9700464_2":
					return Resources.getStringCatalogEx(9700464, "Hier stellen Sie die Einheit der Bemaßung ein.", 2);
				case "9700465_1":
					return Resources.getStringCatalogEx(9700465, "Maßzahlrundung", 1);
				case "9700465_2":
					return Resources.getStringCatalogEx(9700465, "Die ermittelte Maßzahl wird nur auf dem Bildschirm gerundet dargestellt, intern wird mit dem ursprünglichen Wert gerechnet.", 2);
				case "9700466_1":
					return Resources.getStringCatalogEx(9700466, "Stellen nach dem Komma", 1);
				case "9700466_2":
					return Resources.getStringCatalogEx(9700466, "Hier geben Sie die Anzahl der Nachkommastellen ein.", 2);
				case "9700467_1":
					return Resources.getStringCatalogEx(9700467, "Nullstellen nach dem Komma", 1);
				case "9700467_2":
					return Resources.getStringCatalogEx(9700467, "Hier geben Sie die Anzahl der Nullstellen nach dem Komma ein.", 2);
				case "9700468_1":
					return Resources.getStringCatalogEx(9700468, "Maßzahlort", 1);
				case "9700468_2":
					return Resources.getStringCatalogEx(9700468, "Lage der Maßzahl innerhalb der Maßlinie.", 2);
				case "9700469_1":
					return Resources.getStringCatalogEx(9700469, "Maßzahlabstand", 1);
				case "9700469_2":
					return Resources.getStringCatalogEx(9700469, "Hier stellen Sie den realen Abstand der Maßzahl von den Maßlinien ein.", 2);
				case "9700480_1":
					return Resources.getStringCatalogEx(9700480, "Hochzahlschreibweise", 1);
				case "9700480_2":
					return Resources.getStringCatalogEx(9700480, "Hier können Sie die Hochzahlschreibweise der letzten Stelle ein- bzw. ausschalten. Die Hochzahlschreibweise wird nur bei der Maßzahleinheit m, cm berücksichtigt.", 2);
				case "9700481_1":
					return Resources.getStringCatalogEx(9700481, "Darstellung", 1);
				case "9700481_2":
					return Resources.getStringCatalogEx(9700481, "Für die Darstellung der Ansichten können Sie zwischen der Darstellung aller Kanten und der Darstellung mit verdeckten Kanten wählen.", 2);
				// From here several bare keys in a row carry sentences. Each is still an
				// independent id with -1, not the _2 half of a pair.
				case "9700482":
					return Resources.getStringCatalogEx(9700482, "Hier können Sie die Darstellung ein- bzw. ausschalten.", -1);
				case "9700484_1":
					return Resources.getStringCatalogEx(9700484, "Schöne Kante", 1);
				case "9700484_2":
					return Resources.getStringCatalogEx(9700484, "Legen Sie fest, ob das Symbol für schöne Kanten an den Auflagern dargestellt werden soll.", 2);
				case "9700485_1":
					return Resources.getStringCatalogEx(9700485, "Biegeform", 1);
				case "9700485_2":
					return Resources.getStringCatalogEx(9700485, "Legen Sie fest, ob das Symbol für die Biegeform an den Auflagern dargestellt werden soll.", 2);
				case "9700486":
					return Resources.getStringCatalogEx(9700486, "Legen Sie fest, ob der Schwerpunkt des Elements gar nicht, als normale Konstruktion oder als Hilfskonstruktion gezeichnet werden soll.", -1);
				case "9700487_1":
					return Resources.getStringCatalogEx(9700487, "Muster-Nr.", 1);
				case "9700487_2":
					return Resources.getStringCatalogEx(9700487, "Nummer der Musterlinie aus Dormerio, mit der Elementkanten gekennzeichnet werden.", 2);
				case "9700488_1":
					return Resources.getStringCatalogEx(9700488, "Lage", 1);
				case "9700488_2":
					return Resources.getStringCatalogEx(9700488, "Legen Sie hier fest, ob die Musterlinie für Elementkanten innerhalb des Elements, mittig auf der Schalkante oder außerhalb des Elements liegen soll.", 2);
				// This run of bare ids, 9700490 to 9700495, holds sentence texts only. None has a
				// suffixed counterpart, so "9700490_1" and similar keys fall to the base class.
				case "9700490":
					return Resources.getStringCatalogEx(9700490, "Legen Sie hier die Lage der Beschriftung fest.", -1);
				case "9700491":
					return Resources.getStringCatalogEx(9700491, "Legen Sie fest, ob Architekturmakros beschriftet werden bzw. ob die Beschriftung laut Einbauteilekatalog erfolgen soll.", -1);
				case "9700492":
					return Resources.getStringCatalogEx(9700492, "Legen Sie fest, ob eine Positionsnummer vergeben wird.", -1);
				case "9700493":
					return Resources.getStringCatalogEx(9700493, "Die Anzahl der Längseisen, die zwischen zwei Gitterträgern liegen, wird mit den festgelegten Attributen geschrieben (produktionsrelevant).", -1);
				case "9700494":
					return Resources.getStringCatalogEx(9700494, "Legen Sie fest, ob Gehrungen bei Doppelwänden beschriftet werden.", -1);
				case "9700495":
					return Resources.getStringCatalogEx(9700495, "Legen Sie fest, ob bei Hohlkörperdecken und Spannbetonhohldielen die Hohlkörper nummeriert werden.", -1);
				case "9700496_1":
					return Resources.getStringCatalogEx(9700496, "Höhe", 1);
				case "9700496_2":
					return Resources.getStringCatalogEx(9700496, "Hier legen Sie die aktuelle Höhe [mm] fest.", 2);
				case "9700497_1":
					return Resources.getStringCatalogEx(9700497, "Breite", 1);
				case "9700497_2":
					return Resources.getStringCatalogEx(9700497, "Hier legen Sie die aktuelle Breite [mm] fest.", 2);
				case "9700498_1":
					return Resources.getStringCatalogEx(9700498, "Blattgröße", 1);
				case "9700498_2":
					return Resources.getStringCatalogEx(9700498, "Wählen Sie hier das von Ihnen gewünschte Papierformat A4, A3, A2, A1, A0 aus.", 2);
				case "9700499_1":
					return Resources.getStringCatalogEx(9700499, "Blattausrichtung", 1);
				case "9700499_2":
					return Resources.getStringCatalogEx(9700499, "Legt die Positionierung des Papierformats fest.", 2);
				case "9700516_1":
					return Resources.getStringCatalogEx(9700516, "Blickrichtung", 1);
				case "9700516_2":
					return Resources.getStringCatalogEx(9700516, "Legen Sie hier Blickrichtung fest.", 2);
				case "9700517_1":
					return Resources.getStringCatalogEx(9700517, "Maßeinheit für Längenangaben", 1);
				case "9700517_2":
					return Resources.getStringCatalogEx(9700517, "Hier stellen Sie die Einheit der Längenangaben ein.", 2);
				// This bare caption is distinct from the 9700309_1 caption, and each is looked up
				// by its own id.
				case "9700518":
					return Resources.getStringCatalogEx(9700518, "Reihenfolge in den Abschnitten", -1);
				case "9700519_1":
					return Resources.getStringCatalogEx(9700519, "Abschnitt Nummer", 1);
				case "9700519_2":
					return Resources.getStringCatalogEx(9700519, "Bestimmen Sie hier, in welcher Reihenfolge die einzelnen Elemente einer Platte in die Tabelle geschrieben werden. Geben Sie 0 an, wird das Element nicht geschrieben.", 2);
				case "9700530":
					return Resources.getStringCatalogEx(9700530, "Aktivieren Sie jene Elemente, die in die Tabelle geschrieben werden sollen.", -1);
				case "9700531_1":
					return Resources.getStringCatalogEx(9700531, "Eisenquerschnitt schreiben", 1);
				// The typographic quotation marks inside this text are part of the literal and are
				// passed on unchanged.
				case "9700531_2":
					return Resources.getStringCatalogEx(9700531, "Sie können wählen, ob ‘as_erforderlich’ oder ‘as_vorhanden’ geschrieben werden soll.", 2);
				case "9700532":
					return Resources.getStringCatalogEx(9700532, "Rundstahl zusammengefasst", -1);
				case "9700533":
					return Resources.getStringCatalogEx(9700533, "Matten zusammengefasst", -1);
				case "9700534":
					return Resources.getStringCatalogEx(9700534, "Sofern die Stahlliste aktiviert ist, kann die Sortierung unterschiedlich erfolgen: Durchm_BF, Durchm_Pos, Lage_Länge und Lage_Pos.", -1);
				case "9700535":
					return Resources.getStringCatalogEx(9700535, "Sofern Standard-Gitterträger aktiviert sind, kann die Liste unterschiedlich sortiert werden: Länge_Typ, Pos_Länge und Typ_Pos.", -1);
				case "9700536_1":
					return Resources.getStringCatalogEx(9700536, "Gebogene Eisen mit Zeichnung", 1);
				case "9700536_2":
					return Resources.getStringCatalogEx(9700536, "Entscheiden Sie hier, ob die gebogenen Eisen gezeichnet werden sollen oder nicht.", 2);
				// These two bare sentences pair with the bare captions 9701372 and 9701373 further
				// down. Nothing in the code links them; each key is resolved on its own.
				case "9700537":
					return Resources.getStringCatalogEx(9700537, "Tragen Sie hier die Anzahl der Zeichen ein, die für eine Zeichnung einer Biegeform in der Breite zur Verfügung steht.", -1);
				case "9700538":
					return Resources.getStringCatalogEx(9700538, "Tragen Sie hier die Anzahl der Zeichen ein, die für eine Zeichnung einer Biegeform in der Länge zur Verfügung steht.", -1);
				case "9700539_1":
					return Resources.getStringCatalogEx(9700539, "Schenkellängen anschreiben", 1);
				case "9700539_2":
					return Resources.getStringCatalogEx(9700539, "Wenn diese Option aktiviert ist, werden die Schenkellängen der Bügelformen angeschrieben.", 2);
				case "9700540_1":
					return Resources.getStringCatalogEx(9700540, "Bügelform zeichnen", 1);
				case "9700540_2":
					return Resources.getStringCatalogEx(9700540, "Wenn diese Option aktiviert ist, werden die Bügelformen angezeichnet.", 2);
				case "9700541_1":
					return Resources.getStringCatalogEx(9700541, "Anz. BF nebeneinander schreiben", 1);
				case "9700541_2":
					return Resources.getStringCatalogEx(9700541, "Tragen Sie hier die Anzahl der Bügelformen ein, die nebeneinander in der Tabelle gezeichnet werden sollen.", 2);
				// Three bare keys with abbreviated captions that share the same shape and differ
				// only in id.
				case "9700542":
					return Resources.getStringCatalogEx(9700542, "Abschnitt Nummer symbolf. EBT", -1);
				case "9700543":
					return Resources.getStringCatalogEx(9700543, "Abschnitt Nummer linienf. EBT", -1);
				case "9700544":
					return Resources.getStringCatalogEx(9700544, "Abschnitt Nummer flächenf. EBT", -1);
				case "9700545_1":
					return Resources.getStringCatalogEx(9700545, "Text", 1);
				case "9700545_2":
					return Resources.getStringCatalogEx(9700545, "Entscheiden Sie hier, ob Einbauteile laut Einbauteilekatalog bzw. mit deren Plan-, Listen- oder Referenztext beschriftet werden sollen.", 2);
				// Here both suffixes carry short captions rather than a caption and a sentence, so
				// _2 is not always descriptive text.
				case "9700546_1":
					return Resources.getStringCatalogEx(9700546, "Abschnitten I", 1);
				case "9700546_2":
					return Resources.getStringCatalogEx(9700546, "Abschnitten II", 2);
				case "9700547_1":
					return Resources.getStringCatalogEx(9700547, "Inhalt", 1);
				case "9700547_2":
					return Resources.getStringCatalogEx(9700547, "Wählen Sie hier das von Ihnen gewünschte Inhalt aus.", 2);
				// The escaped double quotes become literal quote characters inside the text passed
				// on.
				case "9700548":
					return Resources.getStringCatalogEx(9700548, "Inhalt \"einzelne Schichten\"", -1);
				case "9700549":
					return Resources.getStringCatalogEx(9700549, "Inhalt \"Seite\"", -1);
				// The same one-word text appears again under 9701436. The calls differ only in id.
				case "9700551":
					return Resources.getStringCatalogEx(9700551, "Allgemein", -1);
				case "9700555":
					return Resources.getStringCatalogEx(9700555, "Grundbewehrung Allgemeines", -1);
				case "9700556":
					return Resources.getStringCatalogEx(9700556, "Grundbewehrung detailiert", -1);
				case "9700561_1":
					return Resources.getStringCatalogEx(9700561, "Symbolgröße Höhenkoten", 1);
				case "9700561_2":
					return Resources.getStringCatalogEx(9700561, "Hier stellen Sie die Größe [mm] der Höhenkotensymbole ein.", 2);
				case "9700562_1":
					return Resources.getStringCatalogEx(9700562, "Symbol Höhenkoten", 1);
				case "9700562_2":
					return Resources.getStringCatalogEx(9700562, "Hier wählen Sie die Darstellung für die Höhenkoten aus.", 2);
				case "9700563":
					return Resources.getStringCatalogEx(9700563, "Höhenkoten", -1);
				case "9700564_1":
					return Resources.getStringCatalogEx(9700564, "Basiskante", 1);
				case "9700564_2":
					return Resources.getStringCatalogEx(9700564, "Legen Sie hier fest, welche Elementtypen bei der automatischen Erzeugung der Höhenkoten berücksichtigt werden sollen.", 2);
				case "9700622":
					return Resources.getStringCatalogEx(9700622, "ID-Nummer", -1);
				case "9700803":
					return Resources.getStringCatalogEx(9700803, "Hohlkörper", -1);
				case "9700823":
					return Resources.getStringCatalogEx(9700823, "Einheit", -1);
				case "9700857":
					return Resources.getStringCatalogEx(9700857, "sichtbare Seite", -1);
				case "9700858":
					return Resources.getStringCatalogEx(9700858, "unsichtbare Seite", -1);
				// From here the ids are not in numeric order: 9700592 and 9700593 follow 9700858,
				// and 9700610 onward come after 9701598. For a string switch this placement has no
				// effect on matching.
				case "9700592_1":
					return Resources.getStringCatalogEx(9700592, "Schnittposition", 1);
				case "9700592_2":
					return Resources.getStringCatalogEx(9700592, "Hier legen Sie die aktuelle Schnittposition [m] fest.", 2);
				case "9700593_1":
					return Resources.getStringCatalogEx(9700593, "Schnitttiefe", 1);
				case "9700593_2":
					return Resources.getStringCatalogEx(9700593, "Hier legen Sie die aktuelle Schnitttiefe [m] fest.", 2);
				case "9700595":
					return Resources.getStringCatalogEx(9700595, "Rippen", -1);
				case "9701312":
					return Resources.getStringCatalogEx(9701312, "Begrenzungssymbol relativ", -1);
				case "9701313":
					return Resources.getStringCatalogEx(9701313, "Maßzahlen", -1);
				case "9701317":
					return Resources.getStringCatalogEx(9701317, "Begrenzungssymbol", -1);
				case "9701318":
					return Resources.getStringCatalogEx(9701318, "Extras", -1);
				case "9701332":
					return Resources.getStringCatalogEx(9701332, "Plattenrand", -1);
				case "9701333":
					return Resources.getStringCatalogEx(9701333, "Aussparungen", -1);
				// Several texts in this block, 9701334 to 9701342, are repeated under 9701384 to
				// 9701392 with other ids. Each key maps only to its own id.
				case "9701334":
					return Resources.getStringCatalogEx(9701334, "Standardträger", -1);
				case "9701335":
					return Resources.getStringCatalogEx(9701335, "Längseisen", -1);
				case "9701336":
					return Resources.getStringCatalogEx(9701336, "Quereisen", -1);
				case "9701337":
					return Resources.getStringCatalogEx(9701337, "Zulageeisen", -1);
				case "9701338":
					return Resources.getStringCatalogEx(9701338, "Zulageträger", -1);
				case "9701339":
					return Resources.getStringCatalogEx(9701339, "Schubträger", -1);
				case "9701340":
					return Resources.getStringCatalogEx(9701340, "Zulagematten", -1);
				case "9701341":
					return Resources.getStringCatalogEx(9701341, "Bügelmatten", -1);
				case "9701342":
					return Resources.getStringCatalogEx(9701342, "Bügelgruppen", -1);
				case "9701343":
					return Resources.getStringCatalogEx(9701343, "Einbauteile symbolförmig", -1);
				case "9701344":
					return Resources.getStringCatalogEx(9701344, "Einbauteile linienförmig", -1);
				case "9701345":
					return Resources.getStringCatalogEx(9701345, "Einbauteile flächenförmig", -1);
				case "9701361":
					return Resources.getStringCatalogEx(9701361, "Sortiermodus der Liste", -1);
				case "9701372":
					return Resources.getStringCatalogEx(9701372, "Breite einer Zeichnung in Anz. Zeichen", -1);
				case "9701373":
					return Resources.getStringCatalogEx(9701373, "Höhe einer Zeichnung in Anz. Zeichen", -1);
				case "9701374":
					return Resources.getStringCatalogEx(9701374, "Bügelformen", -1);
				case "9701381":
					return Resources.getStringCatalogEx(9701381, "Allgemeines", -1);
				case "9701384":
					return Resources.getStringCatalogEx(9701384, "Standardträger", -1);
				case "9701385":
					return Resources.getStringCatalogEx(9701385, "Zulageeisen", -1);
				case "9701386":
					return Resources.getStringCatalogEx(9701386, "Zulageträger", -1);
				case "9701387":
					return Resources.getStringCatalogEx(9701387, "Schubträger", -1);
				case "9701388":
					return Resources.getStringCatalogEx(9701388, "Zulagematten", -1);
				case "9701389":
					return Resources.getStringCatalogEx(9701389, "Bügelmatten", -1);
				case "9701390":
					return Resources.getStringCatalogEx(9701390, "Bügelkörbe", -1);
				case "9701391":
					return Resources.getStringCatalogEx(9701391, "Biegeformen", -1);
				case "9701392":
					return Resources.getStringCatalogEx(9701392, "Bügelformen", -1);
				// A series of bare keys, 9701404 to 9701411, each passing -1 with a short caption
				// that ends in the same verb.
				case "9701404":
					return Resources.getStringCatalogEx(9701404, "Plattenfläche schreiben", -1);
				case "9701406":
					return Resources.getStringCatalogEx(9701406, "Bewehrungstyp schreiben", -1);
				case "9701407":
					return Resources.getStringCatalogEx(9701407, "Plattendicke schreiben", -1);
				case "9701408":
					return Resources.getStringCatalogEx(9701408, "Plattenvolumen schreiben", -1);
				case "9701409":
					return Resources.getStringCatalogEx(9701409, "Betongüte schreiben", -1);
				case "9701410":
					return Resources.getStringCatalogEx(9701410, "Stahlgüte schreiben", -1);
				case "9701411":
					return Resources.getStringCatalogEx(9701411, "Betonüberdeckung schreiben", -1);
				case "9701413":
					return Resources.getStringCatalogEx(9701413, "Sichtbarkeiten", -1);
				case "9701414":
					return Resources.getStringCatalogEx(9701414, "Bewehrung oben", -1);
				case "9701415":
					return Resources.getStringCatalogEx(9701415, "Bewehrung unten", -1);
				case "9701416":
					return Resources.getStringCatalogEx(9701416, "Lose Eisen", -1);
				case "9701417":
					return Resources.getStringCatalogEx(9701417, "Montageeisen", -1);
				case "9701418":
					return Resources.getStringCatalogEx(9701418, "Gitterträger", -1);
				case "9701419":
					return Resources.getStringCatalogEx(9701419, "Grundmatten", -1);
				case "9701420":
					return Resources.getStringCatalogEx(9701420, "Bügelkorbe", -1);
				// This text is the same as the one under 9700145. Two keys therefore produce calls
				// that differ only in the integer id.
				case "9701421":
					return Resources.getStringCatalogEx(9701421, "Einbauteile", -1);
				case "9701422":
					return Resources.getStringCatalogEx(9701422, "Sichtbare Elemente (Voreinstellung)", -1);
				case "9701436":
					return Resources.getStringCatalogEx(9701436, "Allgemein", -1);
				case "9701437":
					return Resources.getStringCatalogEx(9701437, "Ansichten", -1);
				case "9701447":
					return Resources.getStringCatalogEx(9701447, "Texte", -1);
				case "9701449":
					return Resources.getStringCatalogEx(9701449, "Schwerpunkt", -1);
				case "9701451":
					return Resources.getStringCatalogEx(9701451, "Eisen zwischen Gitterträger", -1);
				case "9701458":
					return Resources.getStringCatalogEx(9701458, "Maßstab", -1);
				case "9701462":
					return Resources.getStringCatalogEx(9701462, "Maßlinien", -1);
				case "9701463":
					return Resources.getStringCatalogEx(9701463, "Bögen", -1);
				// Element-type names occupy consecutive bare ids 9701476 to 9701486, the last of
				// which is the heading for the group.
				case "9701476":
					return Resources.getStringCatalogEx(9701476, "Elementdecke", -1);
				case "9701477":
					return Resources.getStringCatalogEx(9701477, "Massivdecke", -1);
				case "9701478":
					return Resources.getStringCatalogEx(9701478, "Hohlkörperdecke", -1);
				case "9701479":
					return Resources.getStringCatalogEx(9701479, "Spannbetonhohldiele", -1);
				case "9701480":
					return Resources.getStringCatalogEx(9701480, "Ziegeldecke", -1);
				case "9701481":
					return Resources.getStringCatalogEx(9701481, "Porenbetondecke", -1);
				case "9701482":
					return Resources.getStringCatalogEx(9701482, "Doppelwand", -1);
				case "9701483":
					return Resources.getStringCatalogEx(9701483, "Massivwand", -1);
				case "9701484":
					return Resources.getStringCatalogEx(9701484, "Ziegelwand", -1);
				case "9701485":
					return Resources.getStringCatalogEx(9701485, "Porenbetonwand", -1);
				case "9701486":
					return Resources.getStringCatalogEx(9701486, "Elementtypen", -1);
				case "9701500":
					return Resources.getStringCatalogEx(9701500, "Kantenattribute", -1);
				case "9701517":
					return Resources.getStringCatalogEx(9701517, "bemaßen", -1);
				case "9701534":
					return Resources.getStringCatalogEx(9701534, "Architekturmakros", -1);
				case "9701540":
					return Resources.getStringCatalogEx(9701540, "Öffnungsmakros", -1);
				case "9701546":
					return Resources.getStringCatalogEx(9701546, "Sonderschalung", -1);
				case "9701591":
					return Resources.getStringCatalogEx(9701591, "Symbole", -1);
				case "9701593":
					return Resources.getStringCatalogEx(9701593, "Textattribute", -1);
				case "9701597":
					return Resources.getStringCatalogEx(9701597, "Eisenüberstand", -1);
				case "9701598":
					return Resources.getStringCatalogEx(9701598, "Attribute", -1);
				// Further element-type names use ids 9700610 to 9700617, which are lower than the
				// block above but placed after it.
				case "9700610":
					return Resources.getStringCatalogEx(9700610, "Bubble-Decke", -1);
				case "9700611":
					return Resources.getStringCatalogEx(9700611, "Stütze", -1);
				case "9700612":
					return Resources.getStringCatalogEx(9700612, "Fundament", -1);
				case "9700613":
					return Resources.getStringCatalogEx(9700613, "Balken", -1);
				case "9700614":
					return Resources.getStringCatalogEx(9700614, "Binder", -1);
				case "9700615":
					return Resources.getStringCatalogEx(9700615, "Treppe", -1);
				case "9700616":
					return Resources.getStringCatalogEx(9700616, "Fertigteildecke", -1);
				case "9700617":
					return Resources.getStringCatalogEx(9700617, "Fertigteilwand", -1);
				case "9700618":
					return Resources.getStringCatalogEx(9700618, "Hauptrichtungen", -1);
				// Id 9700619 takes three suffixes: two short captions with 1 and 2, and a sentence
				// with 3. In this case the descriptive text is in the _3 slot, not _2.
				case "9700619_1":
					return Resources.getStringCatalogEx(9700619, "Richtungsdefinition A", 1);
				case "9700619_2":
					return Resources.getStringCatalogEx(9700619, "Richtungsdefinition B", 2);
				case "9700619_3":
					return Resources.getStringCatalogEx(9700619, "Hier legen Sie die Bedeutung der 6 Hauptrichtungen fest.", 3);
				case "9700648":
					return Resources.getStringCatalogEx(9700648, "Projektion", -1);
				case "9700649":
					return Resources.getStringCatalogEx(9700649, "Plattenbauteile", -1);
				case "9700664":
					return Resources.getStringCatalogEx(9700664, "Schnittführungen", -1);
				case "9700665":
					return Resources.getStringCatalogEx(9700665, "Ansichtskanten", -1);
				// A regular _1/_2 pair again: caption with 1, sentence with 2.
				case "9700666_1":
					return Resources.getStringCatalogEx(9700666, "Attribute fixieren", 1);
				case "9700666_2":
					return Resources.getStringCatalogEx(9700666, "Hier können Sie die Fixierung ein- bzw. ausschalten.", 2);
				case "9700667":
					return Resources.getStringCatalogEx(9700667, "Verdeckte Kanten", -1);
				case "9700668":
					return Resources.getStringCatalogEx(9700668, "Darstellen", -1);
				case "9700669":
					return Resources.getStringCatalogEx(9700669, "Begrenzungslinie", -1);
				case "9700684_1":
					return Resources.getStringCatalogEx(9700684, "Überstand", 1);
				case "9700684_2":
					return Resources.getStringCatalogEx(9700684, "Hier legen Sie die aktuelle Überstand [mm] fest.", 2);
				case "9700685":
					return Resources.getStringCatalogEx(9700685, "Dicke Umrandung", -1);
				case "9700686":
					return Resources.getStringCatalogEx(9700686, "Schnittbezeichnung", -1);
				case "9700687":
					return Resources.getStringCatalogEx(9700687, "Schnittlinie", -1);
				// The caption and its sentence share id 9700688, and only the index argument tells
				// them apart.
				case "9700688_1":
					return Resources.getStringCatalogEx(9700688, "Durchgezogen", 1);
				case "9700688_2":
					return Resources.getStringCatalogEx(9700688, "Hier können Sie einstellen, ob die Schnittlinie durchgezogen oder unterbrochen dargestellt wird.", 2);
				case "9700689_1":
					return Resources.getStringCatalogEx(9700689, "Länge der Linien", 1);
				case "9700689_2":
					return Resources.getStringCatalogEx(9700689, "Legen Sie die Länge der Linienstücke fest.", 2);
				case "9700720":
					return Resources.getStringCatalogEx(9700720, "Richtungssymbol", -1);
				case "9700721_1":
					return Resources.getStringCatalogEx(9700721, "Absetzen", 1);
				case "9700721_2":
					return Resources.getStringCatalogEx(9700721, "Hier stellen Sie ein, ob die Schnittlinie mit Richtungssymbolen dargestellt wird.", 2);
				case "9700722":
					return Resources.getStringCatalogEx(9700722, "Hier wählen Sie das Richtungssymbol aus.", -1);
				case "9700723_1":
					return Resources.getStringCatalogEx(9700723, "Symbolgröße", 1);
				// This caption text also appears under 9700461_1. The calls differ in id only.
				case "9700723_2":
					return Resources.getStringCatalogEx(9700723, "Hier bestimmen Sie das Richtungssymbolgröße (bei Eingabe von 0 wird die Größe automatisch festgelegt).", 2);
				case "9700728_1":
					return Resources.getStringCatalogEx(9700728, "Mindestlänge der Kante", 1);
				case "9700728_2":
					return Resources.getStringCatalogEx(9700728, "Nur schräge Kanten, welcher länger als dieser Mindestwert [m] sind, werden mit der Länge beschriftet.", 2);
				// The last listed keys are bare ids with -1. Any key not written out above, such
				// as an id with a suffix it lacks, reaches the default branch.
				case "9701966":
					return Resources.getStringCatalogEx(9701966, "TT-Decke", -1);
				case "9702017":
					return Resources.getStringCatalogEx(9702017, "Konstruktive Fertigteile", -1);
				// Every unlisted key, including null, matches no case and lands here. The base
				// ResourceManager then searches the resources named in the constructor under the
				// current UI culture. Its result is returned unchanged, so a name missing from
				// those resources yields the base class's answer, which is null.
				default:
					return base.GetString(name);
			}
		}
	}
}
