// The reports page's client script: nothing is needed beyond the tree's own post backs.
