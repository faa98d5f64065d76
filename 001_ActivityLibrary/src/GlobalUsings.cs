// The activities name their designers' interface as IDesigner, also in files that do not import its namespace.
global using IDesigner = System.ComponentModel.Design.IDesigner;
