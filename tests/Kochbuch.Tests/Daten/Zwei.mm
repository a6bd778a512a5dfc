MMMMM----- Recipe via Meal-Master (tm) v8.05

      Title: Apfelkuchen
 Categories: Kuchen, Desserts
      Yield: 12 Stück

MMMMM--------------------------------TEIG--------------------------------
    250 g  Mehl                              125 g  Butter
      1    Ei

Alles verkneten.
1/2 Stunde ruhen lassen.

MMMMM

MMMMM----- Recipe via Meal-Master (tm) v8.05

      Title: Tomatensuppe
 Categories: Suppen
   Servings: 4

      1 kg Tomaten
      1    Zwiebel; gewürfelt
           -fein

Kochen und pürieren.

MMMMM
