' The program's default form instances (My.Forms) belong to one thread: every test runs, one after
' another, on the single thread of one collection.
<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>
